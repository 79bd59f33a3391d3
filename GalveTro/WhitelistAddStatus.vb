Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.Web
Imports Microsoft.Win32
Imports System.Math

''' <summary>
''' Progress window for adding files to the trusted list. It only shows progress. Cancelling goes
''' through Form1.CancelWhitelist.
''' </summary>
Public Class WhitelistAddStatus
    Inherits System.Windows.Forms.Form
    Private bMoving As Boolean = False
    Private DX As Single
    Private DY As Single

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Centres on Form1 first, so the position is set before the localized layout is applied.
        CenterFormOnParent.CenterOnParentForm(Form1, Me)

        ' These colours replace the gradient set in the designer.
        WhiteProgress.GradientColor1 = Color.FromArgb(108, 181, 228)
        WhiteProgress.GradientColor2 = Color.FromArgb(0, 89, 169)

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WhitelistAddStatus))
        For Each cnt As Control In Controls
            Try
                resources.ApplyResources(cnt, cnt.Name, New System.Globalization.CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        Me.TopMost = True
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
    End Sub

    'The following code will enable the ability to drag the new form anywhere on the screen, simply by click and dragging the form from any point....
    Private Sub Enterpassword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        ' Only the left button starts a drag. DX and DY record where the form was grabbed, in
        ' client coordinates.
        If bMoving = False And e.Button = Windows.Forms.MouseButtons.Left Then
            'The following 2 lines capture the cursors position relative to the object on the Mouse DOWN event
            DX = e.X
            DY = e.Y
            bMoving = True
        End If
    End Sub

    'This will move the form with the X and Y position reflecting on the screen with the self-adjusting values for the Left and Top.
    Private Sub EnterPassword_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        On Error Resume Next
        ' Moving by the cursor's offset keeps the grab point under the cursor. Grabbing at (10,10)
        ' and moving to (15,12) shifts the form by (5,2).
        If bMoving = True And (e.X <> DX Or e.Y <> DY) Then
            'The following code constantly adjusts the X and Y position of the mouse and form distance in relation to the screen
            Me.Left = Me.Left + (e.X - DX)
            Me.Top = Me.Top + (e.Y - DY)
        End If
    End Sub

    Private Sub EnterPassword_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'The following will disable the constant X - Y position adjustments to stop the form in the place where the mouse is released.
            bMoving = False
        End If
    End Sub

    Private Sub CancelWhitelistAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelWhitelistAdd.Click
        ' Cancel does not stop any work itself. It only raises the flag on Form1 and closes this
        ' window.
        Form1.CancelWhitelist = True
        Me.Close()
    End Sub
End Class
