''' <summary>
''' A dialog for turning password protection on or off and setting the password. Its back colour is
''' also its transparency key, so uncovered background shows through. On load it centres itself on
''' Form1, stays on top and sets the checkbox from IsPassEnabled.IsPasswordEnabled. The mouse
''' handlers let the user drag the window by its body. The text handlers clear the error message,
''' and OK checks the entries before calling IsPassEnabled and closing.
''' </summary>
Public Class ConfigurePassword
    ''' <summary>
    ''' bMoving is true only between a left-button press and its release; DX and DY keep the grab
    ''' point in form coordinates.
    ''' </summary>
    Dim bMoving As Boolean = False
    Dim DX As Single
    Dim DY As Single

    Private Sub ConfigurePassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        CenterFormOnParent.CenterOnParentForm(Form1, Me)
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
        Me.TopMost = True
        If IsPassEnabled.IsPasswordEnabled = False Then
            PasswordEnabled.CheckState = CheckState.Unchecked
        Else
            PasswordEnabled.CheckState = CheckState.Checked
        End If
        Me.TopMost = True
    End Sub

    Private Sub ConfigurePassword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        On Error Resume Next
        ' A press is ignored while a drag is already running, so the grab point stays fixed for
        ' the whole drag.
        If Not bMoving And e.Button = MouseButtons.Left Then
            DX = e.X  ' point where the mouse went down on form - X
            DY = e.Y  ' point where the mouse went down on form - Y
            bMoving = True
        End If
    End Sub
    Private Sub ConfigurePassword_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        On Error Resume Next
        ' The event gives the pointer's position relative to the form, so the form moves by the
        ' pointer's offset from the grab point. For example, grabbed at (10,5) with the pointer
        ' now at (14,5), Left grows by 4, and the grab point ends up under the pointer again.
        If bMoving And (e.X <> DX Or e.Y <> DY) Then
            Me.Left += CSng(e.X - DX)   ' add the move distance to the form's left
            Me.Top += CSng(e.Y - DY)    ' add the move distance to the form's top
        End If
    End Sub
    Private Sub ConfigurePassword_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            'if we released the left button. 
            bMoving = False ' we stop moving
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this button closes the dialog.
    ''' </summary>
    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button's image changes for the pressed, hover and resting states.
    ''' </summary>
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

    Private Sub OKCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub OKSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ConfirmPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmPassword.TextChanged
        ' Matching, non-empty entries tick the checkbox; no other case unticks it.
        If Password.Text = ConfirmPassword.Text And Not ConfirmPassword.Text = "" And Not Password.Text = "" Then
            PasswordEnabled.CheckState = CheckState.Checked
            BadPass.Visible = False
            BadPassPic.Visible = False
        End If
        ' Any text in either box hides the error label and picture.
        If Not ConfirmPassword.Text = "" Or Not Password.Text = "" Then
            BadPass.Visible = False
            BadPassPic.Visible = False
        End If
    End Sub
    Private Sub Password_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Password.TextChanged
        If Not ConfirmPassword.Text = "" Or Not Password.Text = "" Then
            BadPass.Visible = False
            BadPassPic.Visible = False
        End If
    End Sub
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        On Error Resume Next
        ' The mismatch check runs first, so one empty box and one filled box is reported as "do
        ' not match".
        If Not Password.Text = ConfirmPassword.Text Then
            BadPass.Visible = True
            BadPassPic.Visible = True
            BadPass.Text = Form1.LanguageConversionForImagePaths("System.String", "Passwords do not match", "")
            Exit Sub
        End If
        ' Both boxes empty is rejected while the checkbox is Checked or Indeterminate; when it is
        ' unchecked, empty entries pass through to the disable call.
        If Password.Text = "" And ConfirmPassword.Text = "" And Not PasswordEnabled.CheckState = CheckState.Unchecked Then
            BadPass.Visible = True
            BadPassPic.Visible = True
            BadPass.Text = Form1.LanguageConversionForImagePaths("System.String", "Please enter a password", "")
            Exit Sub
        End If
        ' Only Checked enables protection. Indeterminate takes the disable path, and that path
        ' also gets the typed text.
        If Me.PasswordEnabled.CheckState = CheckState.Checked Then
            IsPassEnabled.EnablePasswordSub(Password.Text)
        Else
            IsPassEnabled.DisablePasswordSub(Password.Text)
        End If
        Me.Close()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' Clicking Label2 closes the dialog without saving anything.
        On Error Resume Next
        Me.Close()
    End Sub

End Class
