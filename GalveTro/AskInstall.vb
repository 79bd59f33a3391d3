' Prompts the user about an installer reported through MiddleMan, showing its description,
' publisher, file name and certification text, while a 100 ms timer mirrors Form1's shared
' progress fields into a bar. Yes can first require a password, then whitelists the installer's
' MD5 over the IPC channel, switches the mode to Install in memory, in Settings.ini and over IPC,
' adds an Allow row and launches the installer. No adds a Deny row and sends a blacklist message.
' Closing sets Form1.CancelFileCheck, zeroes the shared progress fields and disposes the timer.
Imports System.IO

Public Class AskInstall
    ''' <summary>
    ''' Created in AskInstall_Load and disposed when the form closes; its callbacks run on
    ''' thread-pool threads.
    ''' </summary>
    Private oTimer As System.Threading.Timer

    Public Sub New()
        InitializeComponent()
        ' Load is attached here instead of through a Handles clause.
        AddHandler Me.Load, AddressOf AskInstall_Load
    End Sub

    ''' <summary>
    ''' Shows what the service reported about the possible installer and starts the timer that
    ''' copies Form1's progress values into the bar.
    ''' </summary>
    Private Sub AskInstall_Load(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        ' FormClosing sets this flag to True, so it is cleared each time the form loads.
        Form1.CancelFileCheck = False
        AskInstallText.Text = MiddleMan.AskInstallDescription
        AskInstallCompany.Text = MiddleMan.AskInstallCompany
        ' Quotes are stripped first so a quoted path yields a bare name, e.g. "C:\Setup\a.exe"
        ' gives a.exe.
        TheFile.Text = Path.GetFileName(Replace(MiddleMan.AskLastInstallerPath, Chr(34), Nothing))
        TheRiskLabel.Text = MiddleMan.AskInstallCertified
        UploadProgress.Value = 0
        Me.TopMost = True
        ' First tick after 100 ms, then one every 100 ms until disposed.
        oTimer = New System.Threading.Timer(AddressOf OnTimedEvent, Nothing, 100, 100)
    End Sub

    ''' <summary>
    ''' This is called on a thread-pool thread, passes itself to the UI thread, and there copies
    ''' Form1's shared progress values into the bar.
    ''' </summary>
    Private Sub OnTimedEvent(ByVal state As Object)
        On Error Resume Next
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Object)(AddressOf OnTimedEvent), state)
            Exit Sub
        End If
        ' A tick queued by BeginInvoke can arrive after the window handle is gone; such ticks are
        ' skipped.
        If Not Me.IsHandleCreated Then Exit Sub
        UploadProgress.MaxValue = Form1.ThePBMax
        UploadProgress.Value = Form1.ThePBValue
    End Sub

    Private Sub AskInstall_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Signals Form1's file check to stop and zeroes the shared progress so the next prompt
        ' starts empty.
        Form1.CancelFileCheck = True
        Form1.ThePBMax = 0
        Form1.ThePBValue = 0
        ' If the close button already disposed the timer, oTimer is Nothing here and the error is
        ' passed over by On Error Resume Next.
        oTimer.Dispose()
        oTimer = Nothing
    End Sub

    ''' <summary>
    ''' Handles MinimizeButton.Click and closes the form after the same cleanup that FormClosing
    ''' repeats.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        Form1.CancelFileCheck = True
        Form1.ThePBMax = 0
        Form1.ThePBValue = 0
        oTimer.Dispose()
        oTimer = Nothing
        Me.Close()
    End Sub

    Private Sub MinimizeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown
        On Error Resume Next
        ' MouseDown, MouseEnter and MouseLeave swap the button image between pressed, hover and
        ' normal.
        Me.MinimizeButton.BackgroundImage = My.Resources.closefinalclick
    End Sub


    Private Sub MinimizeButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseEnter
        On Error Resume Next
        Me.MinimizeButton.BackgroundImage = My.Resources.closeMouOvr
    End Sub


    Private Sub MinimizeButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimizeButton.MouseLeave
        On Error Resume Next
        Me.MinimizeButton.BackgroundImage = My.Resources.x_smallregularbutton
    End Sub

    Public Sub WriteLog(ByVal TextToLog As String)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' When the text contains "\\", that case wins over ":". For ":" it finds the first prefix
    ''' containing a colon, puts a quote before every copy of its last two characters, adds a
    ''' trailing quote, then drops the first and last characters and appends a quote: C:\a\x.exe /q
    ''' becomes C:\a\x.exe /q". For "\\" it removes all quotes, puts a quote before each "\\" and
    ''' appends one. Text with neither comes back unchanged.
    ''' </summary>
    Private Function ParseCommandLineOut(ByVal TheString As String) As String
        On Error Resume Next
        Dim i As Long
        Dim value, UsePath As String

        UsePath = Nothing
        If InStr(TheString, ":") <> 0 Then UsePath = ":"
        If InStr(TheString, "\\") <> 0 Then UsePath = "\"
        value = Nothing
        For i = 1 To Len(TheString)
            value = Strings.Left(TheString, i)
            If UsePath = ":" Then
                If InStr(1, value, UsePath) <> 0 Then
                    TheString = Replace(TheString, Strings.Right(value, 2), """" & Strings.Right(value, 2), 1, -1, CompareMethod.Binary) & """"
                    TheString = Mid(TheString, 2, Len(TheString) - 2) & """"
                    Exit For
                End If
            End If
            If UsePath = "\" Then
                If InStr(1, value, UsePath) <> 0 Then
                    If Mid$(TheString, i, 2) = "\\" Then
                        TheString = Replace(TheString, """", Nothing)
                        TheString = Replace(TheString, "\\", """\\") & """"
                        Exit For
                    End If
                End If
            End If
        Next i
        ParseCommandLineOut = TheString
    End Function

    ''' <summary>
    ''' The passed character is replaced by ":" or "\" when the text contains one of those; "\" wins
    ''' when "\\" is present.
    ''' </summary>
    Private Function ReadToCharFromRight(ByVal LookForThisChar As String, ByVal TheString As Object) As Object
        On Error Resume Next
        If InStr(CStr(TheString), ":") Then LookForThisChar = ":"
        If InStr(CStr(TheString), "\\") Then LookForThisChar = "\"
        Dim i As Integer
        Dim LookForChar As String
        LookForChar = Nothing
        i = 0
        On Error Resume Next
        ' Grows a suffix from the right and stops at the first one containing the character whose
        ' one-longer suffix, quotes removed, contains "\\". For x \\srv\a.exe this gives
        ' \\srv\a.exe. Without a match the last suffix tried, the whole text, is returned trimmed.
        For i = 1 To Len(TheString)
            LookForChar = Strings.Right(TheString, i)
            If InStr(1, LookForChar, LookForThisChar) Then
                If InStr(Replace(Strings.Right(TheString, i + 1), Chr(34), Nothing), "\\") Then
                    LookForChar = Replace(Strings.Right(TheString, i + 1), Chr(34), Nothing)
                    i = Len(TheString)
                End If
            End If
        Next i
        ReadToCharFromRight = LTrim(RTrim(LookForChar))
    End Function

    Private Sub RestartButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
    End Sub

    Private Sub RestartButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    Private Sub RestartButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    Private Sub CancelRestart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
    End Sub

    Private Sub CancelRestart_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    Private Sub CancelRestart_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    Sub YesInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesInstall.Click
        On Error Resume Next
        Dim FileOnly As String
        Dim FilePath As String
        ' EnterPassword is shown modelessly, and messages are pumped until it hides; the install
        ' goes on only if Form1.PasswordVerified was set.
        If IsPassEnabled.IsPasswordEnabled = True Then
            EnterPassword.Show()
            Do While EnterPassword.Visible = True
                Application.DoEvents()
                Threading.Thread.Sleep(1)
                Application.DoEvents()
            Loop
            If Form1.PasswordVerified = True Then

            Else
                Exit Sub
            End If
        End If
        Me.Hide()
        FileOnly = Path.GetFileName(Replace(MiddleMan.AskLastInstallerPath, Chr(34), Nothing))
        FilePath = Replace(MiddleMan.AskLastInstallerPath, Chr(34), Nothing)
        ' IPC messages use the form name|Key=value, here carrying the installer's MD5.
        Form1.MiddleManSend.SetText(Form1.TheIPCName & "|WhitelistItem=" & MiddleMan.AskInstallerMD5)
        WriteLog("Mode Changed To Install Mode")
        Form1.ModeIn = "Install"
        ' Stores the mode under section LastMode, key ModeIs, in Settings.ini inside
        ' Form1.InstallDirIS.
        Dim ini As New Form1.IniFile(Form1.InstallDirIS & "Settings.ini")
        ini.WriteString("LastMode", "ModeIs", "Install")
        Form1.MiddleManSend.SetText(Form1.TheIPCName & "|ModeChange=Install")
        AddToWhitelistGrid.WriteToWhitelistGrid(FileOnly, FilePath, MiddleMan.AskInstallerMD5, True, Form1.LanguageConversionForImagePaths("System.String", "Allow", ""))
        ' Closing and then showing ApprovalForm opens it afresh.
        ApprovalForm.Close()
        ApprovalForm.Show()
        ' InStr is case-sensitive here, so only a lowercase ".msi" in the command selects msiexec,
        ' which receives the whole command as its arguments.
        If InStr(MiddleMan.AskInstallCommand, ".msi") Then
            FilePath = LTrim(RTrim(FilePath))
            FilePath = Replace(FilePath, Chr(34), Nothing)
            FilePath = Chr(34) & FilePath & Chr(34)
            MiddleMan.AskInstallLaunchedPID.StartInfo.Arguments = MiddleMan.AskInstallCommand
            MiddleMan.AskInstallLaunchedPID.StartInfo.FileName = "msiexec"
            MiddleMan.AskInstallLaunchedPID.Start()
        Else
            FilePath = LTrim(RTrim(FilePath))
            FilePath = Replace(FilePath, Chr(34), Nothing)
            FilePath = Chr(34) & FilePath & Chr(34)
            ' Non-MSI installers start directly from their path, trimmed and wrapped in exactly
            ' one pair of quotes.
            MiddleMan.AskInstallLaunchedPID.StartInfo.FileName = FilePath
            MiddleMan.AskInstallLaunchedPID.Start()
        End If

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub NoInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoInstall.Click
        On Error Resume Next
        ' The Deny row keeps the installer path as received, quotes included, while the name
        ' column is unquoted.
        AddToWhitelistGrid.WriteToWhitelistGrid(Path.GetFileName(Replace(MiddleMan.AskLastInstallerPath, Chr(34), Nothing)), MiddleMan.AskLastInstallerPath, MiddleMan.AskInstallerMD5, True, Form1.LanguageConversionForImagePaths("System.String", "Deny", ""))
        ' Clears MiddleMan's prompt flag before the MD5 is reported for blacklisting.
        MiddleMan.AskInstallVar = False
        Form1.MiddleManSend.SetText(Form1.TheIPCName & "|BlacklistItem=" & MiddleMan.AskInstallerMD5)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub CancelScanNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelScanNow.Click
        ' This handler has no error trap; it only sets the cancel flag and hides its own button.
        Form1.CancelFileCheck = True
        CancelScanNow.Visible = False
    End Sub

End Class
