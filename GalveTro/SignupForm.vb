''' <summary>
''' Runs a multi-page registration wizard whose four panels sit at one location, so only visibility
''' decides which page shows. Page1 takes an email and asks the server whether it exists, sending
''' the user to Page3 (log in, email prefilled) or Page2 (create account). A successful account
''' creation or login either closes the form or, when the shared ShowingFromKeyRequest flag is set,
''' moves to Page4, where the user buys, starts a trial, or activates a key that is written locally
''' through WriteReadKey. Every server step first calls Form1.QuickConnectionCheck, and input errors
''' appear as ttHint tooltips that each field's click and text-change handlers dismiss. The
''' borderless window is dragged by the mouse handlers through the bMoving, DX and DY state.
''' </summary>
Public Class SignupForm
    ''' <summary>
    ''' Drag state: bMoving is True only between a left-button MouseDown and MouseUp, and DX/DY hold
    ''' the cursor position within the form at the moment the drag began.
    ''' </summary>
    Private bMoving As Boolean = False
    Private DX As Single
    Private DY As Single

    ''' <summary>
    ''' Shared so a caller can set it before showing the form; it decides whether a successful
    ''' signup or login closes the form (False) or continues to the key page, Page4 (True).
    ''' </summary>
    Public Shared ShowingFromKeyRequest As Boolean = False

    Private Sub SignupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The form is placed relative to Form1 only when Form1 is in the Normal state; otherwise
        ' the designer position is kept.
        If Form1.WindowState = FormWindowState.Normal Then
            Me.Left = Form1.Left + 200
            Me.Top = Form1.Top + 50
        End If

        ' All pages share the point (6, 41) and overlap, so each navigation step must hide the
        ' current page and show the next.
        Page1.Location = New Point(6, 41)
        Page2.Location = New Point(6, 41)
        Page3.Location = New Point(6, 41)
        Page4.Location = New Point(6, 41)
        Page1.Visible = True
        ' Making the back color equal to TransparencyKey turns every area painted in that color
        ' see-through, so only the background image and controls remain visible.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)
        ' Preselects the country entry at index 250; if the list is shorter, the resulting error
        ' is skipped by On Error Resume Next and loading continues.
        SignupCountry.SelectedIndex = 250
        Me.TopMost = True
        Me.Show()
    End Sub

    ''' <summary>
    ''' Checks connectivity, then requires a non-empty email containing "@" (so "user@" passes and
    ''' "user" fails). KeySystem.DoesEmailAddressExist then routes an existing address to the login
    ''' page and a new one to the account details page.
    ''' </summary>
    Private Sub Page1OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page1OK.Click
        On Error Resume Next
        Dim bNextAllowed As Boolean
        If Not Form1.QuickConnectionCheck Then
            MsgBox(Form1.LanguageConversionForImagePaths("System.String", "Please connect to the Internet.", ""), MsgBoxStyle.Critical)
            Exit Sub
        End If
        If SignupEmail.Text = "" Or SignupEmail.Text = Nothing Or Not SignupEmail.Text.Contains("@") Then
            ' Hint pattern used throughout: the tooltip text is a blank placeholder and the
            ' message is carried by ToolTipTitle with an error icon, shown next to the offending
            ' control.
            ttHint.SetToolTip(SignupEmail, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Please enter a valid email address"
            ttHint.UseAnimation = True
            ttHint.Show(" ", SignupEmail)
            Exit Sub
        End If
        bNextAllowed = KeySystem.DoesEmailAddressExist(SignupEmail.Text)
        ' Known address: the email is copied into LoginEmail so the user only types a password on
        ' Page3.
        If bNextAllowed = True Then
            'login account
            Page1.Visible = False
            Page2.Visible = False
            Page3.Visible = True
            LoginEmail.Text = SignupEmail.Text
            Page3.Visible = True
            Me.BackgroundImage = My.Resources.createaccount2
            LoginPassword.Focus()
            Exit Sub
        Else
            ' New address: it is copied to EmailField for display, but CreateUser later reads
            ' SignupEmail, which keeps the same text.
            Me.BackgroundImage = My.Resources.createaccount2
            Page1.Visible = False
            EmailField.Text = SignupEmail.Text
            Page2.Visible = True
            Page2.Visible = True
            SignupFirstName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates fields in a fixed order (first name, last name, password, confirmation, match) and
    ''' stops at the first failure with a hint on that field. It then creates the account and
    ''' immediately logs in with the same credentials.
    ''' </summary>
    Private Sub Page2OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page2OK.Click
        On Error Resume Next
        Dim result As String, loginresult As String
        If Not Form1.QuickConnectionCheck Then
            MsgBox(Form1.LanguageConversionForImagePaths("System.String", "Please connect to the Internet.", ""), MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Clears any earlier first-name hint before revalidating; other fields' hints are cleared
        ' by their own TextChanged and MouseClick handlers.
        ttHint.Hide(SignupFirstName)
        If SignupFirstName.Text = "" Then
            ttHint.SetToolTip(SignupFirstName, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Please enter your first name"
            ttHint.UseAnimation = True
            ttHint.Show(" ", SignupFirstName)
            Exit Sub
        ElseIf SignupLastName.Text = "" Then
            ttHint.SetToolTip(SignupLastName, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Please enter your last name"
            ttHint.UseAnimation = True
            ttHint.Show(" ", SignupLastName)
            Exit Sub
        ElseIf SignupPassword.Text = "" Then
            ttHint.SetToolTip(SignupPassword, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Please enter your password"
            ttHint.UseAnimation = True
            ttHint.Show(" ", SignupPassword)
            Exit Sub
        ElseIf SignupPassword2.Text = "" Then
            ttHint.SetToolTip(SignupPassword2, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Please enter your password"
            ttHint.UseAnimation = True
            ttHint.Show(" ", SignupPassword2)
            Exit Sub
        ElseIf SignupPassword2.Text <> SignupPassword.Text Then
            ttHint.SetToolTip(SignupPassword2, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Passwords do not match, please enter the same password twice"
            ttHint.UseAnimation = True
            ttHint.Show(" ", SignupPassword2)
            Exit Sub
        End If
        ' Both CreateUser and Login must return exactly "Yes" for the signup to count; the country
        ' sent is the visible text of the selected combo item.
        result = KeySystem.CreateUser(SignupEmail.Text, SignupPassword.Text, "21", SignupFriendlyPCName.Text, SignupFirstName.Text, SignupLastName.Text, SignupCountry.Text)
        loginresult = KeySystem.Login(SignupEmail.Text, SignupPassword.Text, "21")
        If result = "Yes" And loginresult = "Yes" Then
            HasRegistered.UserHasReg()
            ' Outside the key-request flow, registration is announced through Form1's tray
            ' notifier and the form closes; inside it, every other page is hidden and Page4 asks
            ' for a key or trial.
            If ShowingFromKeyRequest = False Then
                Form1.NotifierMain.ShowBalloonTip(1000, "Activation Successful", "MelleDor Security 2010 has been successfully registered!", ToolTipIcon.Info)
                Me.Close()
            Else
                'hide the other pages
                Page1.Visible = False
                Page2.Visible = False
                Page3.Visible = False
                Page4.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Logs in with the Page3 fields; on "Yes" it records registration and branches on
    ''' ShowingFromKeyRequest like Page2OK_Click. Any other result puts an invalid-password hint on
    ''' LoginPassword.
    ''' </summary>
    Private Sub Page3OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page3OK.Click
        On Error Resume Next
        If Not Form1.QuickConnectionCheck Then
            MsgBox(Form1.LanguageConversionForImagePaths("System.String", "Please connect to the Internet.", ""), MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim result As String

        result = KeySystem.Login(LoginEmail.Text, LoginPassword.Text, "21") 'sign into account with the appropriate email/pass
        If result = "Yes" Then
            HasRegistered.UserHasReg()
            'login was good
            Page1.Visible = False
            Page2.Visible = False
            Page3.Visible = False
            If ShowingFromKeyRequest Then
                Page4.Show()
            Else
                Me.Close()
            End If
        Else
            'login not good...
            ttHint.SetToolTip(LoginPassword, "   ")
            ttHint.ToolTipIcon = ToolTipIcon.Error
            ttHint.ToolTipTitle = "Invalid password, please try again"
            ttHint.UseAnimation = True
            ttHint.Show(" ", LoginPassword)
        End If
    End Sub


    ''' <summary>
    ''' Starts a drag on a left press anywhere on the form's own surface (not on child controls),
    ''' recording the cursor offset; a second press while dragging is ignored.
    ''' </summary>
    Private Sub SignupForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        On Error Resume Next
        On Error Resume Next
        ttHint.Hide(KeyField)
        If Not bMoving And e.Button = MouseButtons.Left Then
            'mouse button down, record position
            DX = e.X
            DY = e.Y
            bMoving = True
        End If
    End Sub

    ''' <summary>
    ''' Moves the form by the difference between the current cursor position and the recorded
    ''' offset. Example: pressed at (10,10), cursor now at (15,12), so the form moves right 5 and
    ''' down 2, which puts the cursor back at (10,10) relative to the form.
    ''' </summary>
    Private Sub SignupForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        On Error Resume Next
        If bMoving And (e.X <> DX Or e.Y <> DY) Then
            'mouse moved while moving
            Left = Left + (e.X - DX)
            Top = Top + (e.Y - DY)
        End If
    End Sub

    Private Sub SignupForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        On Error Resume Next
        ttHint.Hide(KeyField)
        If e.Button = MouseButtons.Left Then
            'mouse button up, we are done moving
            bMoving = False
        End If
    End Sub

    ''' <summary>
    ''' Returns from the account details page to the email page and restores the first background
    ''' image.
    ''' </summary>
    Private Sub Back1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Back1.Click
        On Error Resume Next
        Page2.Visible = False
        Page1.Visible = True
        Page1.Visible = True
        Me.BackgroundImage = My.Resources.createaccount1button
    End Sub

    ''' <summary>
    ''' Returns to the email page from the login page by hiding pages 2 through 4.
    ''' </summary>
    Private Sub Back2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Back2.Click
        On Error Resume Next
        Page2.Visible = False
        Page3.Visible = False
        Page4.Visible = False
        Page1.Visible = True
        Me.BackgroundImage = My.Resources.createaccount1button
    End Sub

    ''' <summary>
    ''' Enter submits the login page by calling the click handler directly; passing Nothing for the
    ''' event args works because the handler never reads them.
    ''' </summary>
    Private Sub LoginPassword_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LoginPassword.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Page3OK_Click(Me, Nothing)
        End If
    End Sub

    Private Sub SignupEmail_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SignupEmail.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Page1OK_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Only shows a message and makes no KeySystem call; TopMost is dropped while the box is open
    ''' so it is not covered by this form, then restored.
    ''' </summary>
    Private Sub ForgotPassword_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ForgotPassword.LinkClicked
        On Error Resume Next
        Me.TopMost = False
        MsgBox("Please check your email at " & LoginEmail.Text & " for your password", MsgBoxStyle.Information)
        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' This handler and the click/text-change pairs below each dismiss their own field's error hint
    ''' as soon as the user interacts with it again.
    ''' </summary>
    Private Sub SignupEmail_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SignupEmail.MouseClick
        ttHint.Hide(SignupEmail)
    End Sub

    Private Sub SignupEmail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignupEmail.TextChanged
        ttHint.Hide(SignupEmail)
    End Sub

    Private Sub LoginPassword_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LoginPassword.MouseClick
        ttHint.Hide(LoginPassword)
    End Sub

    Private Sub LoginPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoginPassword.TextChanged
        ttHint.Hide(LoginPassword)
    End Sub

    Private Sub SignupFirstName_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SignupFirstName.MouseClick
        ttHint.Hide(SignupFirstName)
    End Sub

    Private Sub SignupFirstName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignupFirstName.TextChanged
        ttHint.Hide(SignupFirstName)
    End Sub

    Private Sub SignupLastName_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignupLastName.MouseClick
        ttHint.Hide(SignupLastName)
    End Sub

    Private Sub SignupLastName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignupLastName.TextChanged
        ttHint.Hide(SignupLastName)
    End Sub

    Private Sub SignupPassword_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignupPassword.MouseClick
        ttHint.Hide(SignupPassword)
    End Sub

    Private Sub SignupPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignupPassword.TextChanged
        ttHint.Hide(SignupPassword)
    End Sub

    Private Sub SignupPassword2_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignupPassword2.MouseClick
        ttHint.Hide(SignupPassword2)
    End Sub

    Private Sub SignupPassword2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignupPassword2.TextChanged
        ttHint.Hide(SignupPassword2)
    End Sub

    ''' <summary>
    ''' Shows the key box and its label only while Purchase is checked, and focuses it for typing.
    ''' </summary>
    Private Sub Purchase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Purchase.CheckedChanged
        On Error Resume Next
        ttHint.Hide(KeyField)
        If Purchase.Checked Then
            KeyField.Visible = True
            KeyFieldLabel.Visible = True
            KeyField.Focus()
        Else
            KeyFieldLabel.Visible = False
            KeyField.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Three paths, chosen by radio state: Buy opens the product page and leaves the form open;
    ''' Trial asks the server to start or resume a trial; any other choice activates the key typed
    ''' in KeyField.
    ''' </summary>
    Private Sub Page4OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page4OK.Click
        On Error Resume Next
        Dim Result As String, keeper As String, keeper2() As String, MyID As String
        Dim ReadKey As WriteReadKey.IniFile
        ' The Buy path is taken before the connectivity check, so it works offline; TopMost is
        ' dropped so the browser can come to the front.
        If Buy.Checked = True Then
            System.Diagnostics.Process.Start("http://www.vendor.example/products/personal")
            Me.TopMost = False
            Exit Sub
        End If
        If Trial.Checked = True Then
            If Not Form1.QuickConnectionCheck Then
                MsgBox(Form1.LanguageConversionForImagePaths("System.String", "Please connect to the Internet.", ""), MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Trial responses: "1" writes an expiry 31 days after server time; "ok | n" writes 31
            ' - n days (e.g. "ok | 10" becomes "10", giving 21 days); "EXPIRED" writes an expiry
            ' equal to the server time. Any other response writes nothing, but the form still
            ' closes.
            Result = KeySystem.StartTrial()
            If Result = "1" Then
                WriteReadKey.WriteKeyToFile(DateAdd(DateInterval.Day, 31, KeySystem.GetCurrentDateAndTimeOnServer), "Trial", KeySystem.GetCurrentDateAndTimeOnServer, KeySystem.GetMyID())
            End If
            If InStr(Result, "ok |") <> 0 Then
                Result = Replace(Result, "ok | ", Nothing)
                WriteReadKey.WriteKeyToFile(DateAdd(DateInterval.Day, 31 - CDbl(Result), KeySystem.GetCurrentDateAndTimeOnServer), "Trial", KeySystem.GetCurrentDateAndTimeOnServer, KeySystem.GetMyID())
            End If
            If UCase(Result) = "EXPIRED" Then
                WriteReadKey.WriteKeyToFile(KeySystem.GetCurrentDateAndTimeOnServer, "Trial", KeySystem.GetCurrentDateAndTimeOnServer, KeySystem.GetMyID())
            End If
            ' The IsFirstRun/FirstRun value in Settings.ini defaults to "1" when absent, so a
            ' missing setting counts as a first run and opens FirstRunForm.
            ReadKey = New WriteReadKey.IniFile(Form1.InstallDirIS & "Settings.ini")
            If ReadKey.GetString("IsFirstRun", "FirstRun", "1") = "1" Then
                FirstRunForm.Show()
                Me.Close()
            Else
                Me.Close()
            End If

        Else
            If Not Form1.QuickConnectionCheck Then
                MsgBox(Form1.LanguageConversionForImagePaths("System.String", "Please connect to the Internet.", ""), MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' sys.dat is set back to normal attributes before contacting the server so it can be
            ' deleted and rewritten; every outcome branch below returns it to hidden and system.
            AttribMOD.SetAttribNormal(Application.StartupPath & "\sys.dat")
            MyID = KeySystem.GetMyID()
            keeper = KeySystem.UseKey(MyID, KeyField.Text)
            ' The response is split on " | " into a status and an optional day count, e.g. "good |
            ' 365" gives {"good", "365"}.
            keeper2 = Split(keeper, " | ")
            ' An empty response means no usable reply; only the generic error hint is shown.
            If keeper = "" Then
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
                ttHint.SetToolTip(KeyField, "   ")
                ttHint.ToolTipIcon = ToolTipIcon.Error
                ttHint.ToolTipTitle = "An unknown error has occurred"
                ttHint.UseAnimation = True
                ttHint.Show(" ", KeyField)
            ElseIf LCase(keeper2(0)) = "good" Or LCase(keeper2(0)) = "success" Then
                'key in system
                Kill(Application.StartupPath & "\sys.dat")
                ' After the old sys.dat is deleted, a "Perm" record is written expiring one day
                ' more than the returned count past server time: "365" gives 366 days.
                WriteReadKey.WriteKeyToFile(DateAdd(DateInterval.Day, CDbl(keeper2(1)) + 1, KeySystem.GetCurrentDateAndTimeOnServer), "Perm", KeySystem.GetCurrentDateAndTimeOnServer, MyID)
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
                Form1.NotifierMain.ShowBalloonTip(1000, "Activation Successful", "MelleDor Security 2010 has been successfully registered!", ToolTipIcon.Info)
                Dim ReadKey2 As WriteReadKey.IniFile
                ReadKey2 = New WriteReadKey.IniFile(Form1.InstallDirIS & "Settings.ini")
                If ReadKey2.GetString("IsFirstRun", "FirstRun", "1") = "1" Then
                    FirstRunForm.Show()
                    Me.Close()
                Else
                    ' Not a first run: the key check on Form1 is triggered at once and protection
                    ' enabled, rather than waiting for the timer, before the form closes.
                    Form1.KeyTimer_Tick(Me, Nothing)
                    Form1.EnableProtection()
                    Me.Close()
                End If
            ElseIf LCase(keeper2(0)) = "expired" Then
                ' Status comparisons use lowercase, so the server's casing does not matter; each
                ' known failure status maps to its own hint on KeyField.
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
                ttHint.SetToolTip(KeyField, "   ")
                ttHint.ToolTipIcon = ToolTipIcon.Error
                ttHint.ToolTipTitle = "This key appears to be expired"
                ttHint.UseAnimation = True
                ttHint.Show(" ", KeyField)
            ElseIf LCase(keeper2(0)) = "no installs left on key" Then
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
                ttHint.SetToolTip(KeyField, "   ")
                ttHint.ToolTipIcon = ToolTipIcon.Error
                ttHint.ToolTipTitle = "This key has already been activated on another computer"
                ttHint.UseAnimation = True
                ttHint.Show(" ", KeyField)
            ElseIf LCase(keeper2(0)) = "key type mismatch" Then
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
                ttHint.SetToolTip(KeyField, "   ")
                ttHint.ToolTipIcon = ToolTipIcon.Error
                ttHint.ToolTipTitle = "This key is not valid for this product"
                ttHint.UseAnimation = True
                ttHint.Show(" ", KeyField)
            ElseIf LCase(keeper2(0)) = "invalid key" Then
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
                ttHint.SetToolTip(KeyField, "   ")
                ttHint.ToolTipIcon = ToolTipIcon.Error
                ttHint.ToolTipTitle = "This key appears to be invalid"
                ttHint.UseAnimation = True
                ttHint.Show(" ", KeyField)
            Else
                ' An unrecognised status only restores the file attributes and leaves the form
                ' open with no message.
                AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the key box submits Page4 the same way the OK button does.
    ''' </summary>
    Private Sub KeyField_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KeyField.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Page4OK_Click(Me, Nothing)
        End If
    End Sub

    Private Sub KeyField_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KeyField.MouseClick
        ttHint.Hide(KeyField)
    End Sub

    Private Sub KeyField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyField.TextChanged
        ttHint.Hide(KeyField)
    End Sub

    ''' <summary>
    ''' Switching to or from Trial dismisses any key error hint, since the key may no longer apply.
    ''' </summary>
    Private Sub Trial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trial.CheckedChanged
        ttHint.Hide(KeyField)
    End Sub

    ''' <summary>
    ''' Goes back from the key page to the login page without changing the background image.
    ''' </summary>
    Private Sub Back4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Back4.Click
        Page4.Visible = False
        Page3.Visible = True
    End Sub

    Private Sub RemindLater_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles RemindLater.LinkClicked
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Swaps the close button image on hover, and MouseLeave restores the normal one.
    ''' </summary>
    Private Sub CloseButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.MouseEnter
        On Error Resume Next
        CloseButton.BackgroundImage = My.Resources.closeMouOvr
    End Sub

    Private Sub CloseButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.MouseLeave
        On Error Resume Next
        CloseButton.BackgroundImage = My.Resources.x_smallregularbutton
    End Sub

    ''' <summary>
    ''' Enter in the last account field submits Page2 and runs the full validation.
    ''' </summary>
    Private Sub SignupFriendlyPCName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SignupFriendlyPCName.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Page2OK_Click(Me, Nothing)
        End If
    End Sub
End Class
