' Stand-in for the outside pbar.GaugeThisBar progress gauge (not to be had here): draws Value of
' MaxValue as a filled bar; the style properties the designers set are kept and not drawn.
Namespace pbar
    Public Class GaugeThisBar
        Inherits Control

        Public Enum GradientModeEnum : Horizontal : Horizontally : LeftToRight : TopToBottom : End Enum
        Public Enum GradientPresetEnum : None : Custom : SmoothBlue : Vista : End Enum
        Public Enum OverlayStyleEnum : None : Solid : Full : Blended : End Enum
        Public Enum TextAlignEnum : Left : Center : CenterCenter : Pull : End Enum

        Public GradientColor1 As Color = Color.DodgerBlue
        Public GradientColor2 As Color = Color.Black
        Public GradientMode As GradientModeEnum
        Public GradientPreset As GradientPresetEnum
        Public OverlayStyle As OverlayStyleEnum
        Public OverLayText As String
        Public RoundCorners As Boolean
        Public Segmented As Boolean
        Public SegmentGap As Integer
        Public SegmentSize As Integer
        Public TextAlign As TextAlignEnum
        Public BorderSides As Border3DSide
        Public Shadows BorderStyle As Border3DStyle
        Private mValue As Long, mMaxValue As Long = 100

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property Value As Long
            Get
                Return mValue
            End Get
            Set(ByVal v As Long)
                mValue = v : Invalidate()
            End Set
        End Property

        Public Property MaxValue As Long
            Get
                Return mMaxValue
            End Get
            Set(ByVal v As Long)
                mMaxValue = v : Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim part As Double = If(mMaxValue > 0, Math.Min(1, Math.Max(0, mValue / mMaxValue)), 0)
            Dim bar As New Rectangle(0, 0, CInt(Width * part), Height)
            If bar.Width > 0 Then
                Using br As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Math.Max(1, Width), Math.Max(1, Height)), GradientColor1, GradientColor2, Drawing2D.LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(br, bar)
                End Using
            End If
            If Not String.IsNullOrEmpty(Text) Then TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class
End Namespace
