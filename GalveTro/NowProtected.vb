' Shows a localized notice window that places itself near the bottom-right corner of the primary
' screen, stays on top, and fades in. Load first applies resources for the Form1.Language culture
' to each top-level control and makes the background transparent. It then positions, raises and
' focuses the window and calls FadeIN, which animates Opacity on the UI thread. The close button
' changes its image on hover and press and closes the form, as OK does.
Imports System.ComponentModel
Imports System.Globalization
Public Class NowProtected
    Inherits Form
    Private Sub MinimizeButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.closefinalclick
    End Sub
    Private Sub MinimizeButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseEnter
        On Error Resume Next

        MinimizeButton.BackgroundImage = My.Resources.closeMouOvr
    End Sub

    Private Sub MinimizeButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseLeave
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.x_smallregularbutton
    End Sub

    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        Me.Close()

    End Sub

    Private Sub NowProtected_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(NowProtected))
        Dim c As Control


        For Each c In Me.Controls


            Try
                resources.ApplyResources(c, c.Name, New System.Globalization.CultureInfo(Form1.Language))

            Catch ex As Exception

            End Try
            Application.DoEvents()

        Next



        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)

        ' The offsets are measured from the full screen bounds, so the form's top-left sits 302
        ' pixels from the right edge and 245 from the bottom.
        Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 302, Screen.PrimaryScreen.Bounds.Height - 245)
        Me.TopMost = True
        Me.Focus()

        Me.BringToFront()


        Me.FadeIN()
    End Sub
    Sub FadeIN()
        On Error Resume Next
        Me.Opacity = 0.1
        ' Setting the position again lets FadeIN place the form correctly even when it is called
        ' outside Load.
        Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 302, Screen.PrimaryScreen.Bounds.Height - 245)

        Dim i As Double
        Dim s As Integer
        i = 0.1
        ' Nine steps of 0.1 take the opacity from 0.1 to 1.0. Rounding to one decimal stops
        ' floating-point drift from leaving it at something like 0.9999. The 15 ms sleeps block
        ' the UI thread for about 135 ms in all. Refresh and DoEvents make each step paint.
        For s = 1 To 9
            Me.Opacity = Me.Opacity + i
            Me.Opacity = Math.Round(Me.Opacity, 1)
            System.Threading.Thread.Sleep(15)
            Me.Refresh()
            Application.DoEvents()

        Next s
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub
End Class
