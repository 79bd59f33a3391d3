' A help popup that translates its controls on load, can be dragged by its background, and picks
' its explanation from state held on BlockedItemForm and Form1. An "Invalid Certificate" risk
' label takes priority and gives the signature message. Otherwise, a publisher or description that
' is missing or reads as the translated "Unknown" gives the unverified-publisher message. In any
' other case the text translated from resources stays as it is. The OK button and the close button
' only close the form.
Imports System.Globalization
Imports System.Resources
Public Class HelpForm
    ''' <summary>
    ''' Drag state that follows the same pattern as the password prompt: a left MouseDown sets it,
    ''' MouseMove moves the window, and a left MouseUp clears it.
    ''' </summary>
    Dim bMoving As Boolean = False
    Dim DX As Single
    Dim DY As Single
    ''' <summary>
    ''' The handler names do not match the form, but Handles MyBase binds these three handlers to
    ''' the form's own mouse events.
    ''' </summary>
    Private Sub okprotected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        On Error Resume Next
        If Me.bMoving = False And e.Button = MouseButtons.Left Then
            Me.DX = e.X
            Me.DY = e.Y
            Me.bMoving = True
        End If
    End Sub

    Private Sub okprotected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        On Error Resume Next
        If Me.bMoving = True And (e.X <> Me.DX Or e.Y <> Me.DY) Then
            Me.Left = Me.Left + (e.X - Me.DX)
            Me.Top = Me.Top + (e.Y - Me.DY)
        End If
    End Sub

    Private Sub okprotected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            Me.bMoving = False
        End If
    End Sub
    Private Sub MinimizeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.closefinalclick
    End Sub
    Private Sub MinimizeButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseEnter
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.closeMouOvr
    End Sub
    Private Sub MinimizeButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseLeave
        On Error Resume Next
        MinimizeButton.BackgroundImage = My.Resources.x_smallregularbutton
    End Sub
    Private Sub MinimizeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        Me.Close()
    End Sub

    Private Sub RebootFormPop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(HelpForm))

        Dim ctrl As Control
        For Each ctrl In Me.Controls

            Try
                ' A control that fails to translate, or a culture name that is invalid, is
                ' ignored, and that control keeps its designer text.
                resources.ApplyResources(ctrl, ctrl.Name, New CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            System.Windows.Forms.Application.DoEvents()
        Next
        ' With the back colour equal to TransparencyKey, the form's background is drawn
        ' transparent.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
        ' The comparison is against a fixed English literal, while the strings set below go
        ' through Form1.LanguageConversionForImagePaths.
        If BlockedItemForm.RiskLabel.Text = "Invalid Certificate" Then
            Me.HelpText1.Text = Form1.LanguageConversionForImagePaths("System.String", "MelleDor has prevented an application containing an invalid digital signature", "")
            Me.HelpText2.Text = Form1.LanguageConversionForImagePaths("System.String", "This application is either corrupt or has been tampered with", "")

        ElseIf Form1.PublisherTxtVar = Nothing Or Form1.PublisherTxtVar = Form1.LanguageConversionForImagePaths("System.String", "Unknown", "") Or _
                Form1.DescriptionTxtVar = Nothing Or Form1.DescriptionTxtVar = Form1.LanguageConversionForImagePaths("System.String", "Unknown", "") Then
            ' Reached when the certificate case did not match and any one of the four checks
            ' holds. VB's Or evaluates every operand, so all four comparisons run.
            Me.HelpText1.Text = Form1.LanguageConversionForImagePaths("System.String", "MelleDor has prevented a high risk application.  The publisher of this application cannot be verified", "")
            Me.HelpText2.Text = Form1.LanguageConversionForImagePaths("System.String", "It is highly recommended that you click deny on this application unless you are sure this application is safe", "")

        End If
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Only closes the form. Nothing is recorded on Form1.
        Me.Close()
    End Sub

End Class
