' A password prompt that translates its controls into Form1.Language on load, can be dragged by
' its background, and reports the outcome through Form1.PasswordVerified before it closes. The
' three mouse handlers share bMoving, DX and DY to move the window. OK_Click checks the typed text
' with IsPassEnabled.IsPassGood, and pressing Enter in the box runs the same check. The close
' button and Label3 both set PasswordVerified to False, so the caller should read the flag only
' after this form has closed.
Imports System.Globalization
Imports System.Resources
Public Class EnterPassword
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by a left-button MouseDown and cleared by a left-button MouseUp. While it is True,
    ''' MouseMove moves the window.
    ''' </summary>
    Dim bMoving As Boolean = False
    ''' <summary>
    ''' DX and DY hold the client point that was grabbed, and each move is measured from it.
    ''' </summary>
    Dim DX As Single
    Dim DY As Single

    Private Sub EnterPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(EnterPassword))

        Dim ctrl As Control
        For Each ctrl In Me.Controls

            Try
                ' Any exception, including a culture name that is not recognised, is swallowed for
                ' that control only, so it keeps its designer text and the loop goes on to the
                ' next control.
                resources.ApplyResources(ctrl, ctrl.Name, New CultureInfo(Form1.Language))
            Catch ex As Exception

            End Try
            System.Windows.Forms.Application.DoEvents()
        Next
        Me.TopMost = True
        ' Setting the back colour equal to TransparencyKey makes the form's own background
        ' transparent, so only the controls and their images are drawn.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
    End Sub
    Private Sub EnterPassword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        On Error Resume Next
        If Me.bMoving = False And e.Button = MouseButtons.Left Then
            Me.DX = e.X
            Me.DY = e.Y
            Me.bMoving = True
        End If
    End Sub

    Private Sub EnterPassword_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        On Error Resume Next
        If Me.bMoving = True And (e.X <> Me.DX Or e.Y <> Me.DY) Then
            ' For example, a grab at X=20 followed by a move event at X=35 shifts Left by 15. The
            ' window then sits under the cursor again, so the next e.X is back near DX.
            Me.Left = Me.Left + (e.X - Me.DX)
            Me.Top = Me.Top + (e.Y - Me.DY)
        End If
    End Sub

    Private Sub EnterPassword_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            Me.bMoving = False
        End If
    End Sub


    Private Sub MinimizeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        ' Closing through this button counts as a cancel, so the flag is cleared.
        Form1.PasswordVerified = False
        Me.Close()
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
    Private Sub ConfirmPassword_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ConfirmPassword.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Runs the same check as the OK button. Passing Nothing for e is harmless because
            ' OK_Click never reads it.
            OK_Click(Me, Nothing)
        End If
    End Sub

    Private Sub ConfirmPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmPassword.TextChanged
        ' The error marks are hidden only once the user types something. The clear on failure sets
        ' the text to empty, so that change leaves them visible.
        If ConfirmPassword.Text <> "" Then
            BadPass.Visible = False
            BadPassPic.Visible = False
        End If

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' On success the flag is set and the form closes. On failure the form stays open for
        ' another try.
        If GalveTro.IsPassEnabled.IsPassGood(ConfirmPassword.Text) = True Then
            Form1.PasswordVerified = True
            Me.Close()
        Else
            Form1.PasswordVerified = False
            BadPass.Visible = True
            BadPassPic.Visible = True
            ' Clears the box so the next attempt starts empty.
            ConfirmPassword.Text = ""
        End If
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Label3 works as a second cancel and sets the same False result as the close button.
        Form1.PasswordVerified = False
        Me.Close()
    End Sub
End Class
