' Shows a topmost popup near the bottom-right corner of the primary screen about a blocked item,
' with a progress bar that mirrors shared values on Form1 and buttons to allow or deny the item.
' Load starts a thread-pool timer whose callback, every 100 ms, uses BeginInvoke to run
' UpdateProgressFromTimer on the UI thread, which copies Form1.ThePBMax and ThePBValue into the
' bar. Allowing or denying sends an "IPC name|Command=hash" message through Form1.MiddleManSend,
' records the decision with WriteToWhitelistGrid and then disposes the form. Allowing a blocked
' application also launches it again, either through msiexec with MiddleMan.AskInstallCommand or
' directly with its original arguments.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.IO
Imports System.Diagnostics
Imports System.XML
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports IPC.Common
Imports System.Web

Public Class BlockedItemForm

    Private bMoving As Boolean = False
    Private DX As Single
    Private DY As Single

    ''' <summary>
    ''' Runs on a thread-pool thread, so it must not touch controls itself; BeginInvoke queues the
    ''' update on the UI thread and returns without waiting, and any error, such as the form's
    ''' handle already being gone, is swallowed.
    ''' </summary>
    Private Sub OnTimedEvent(ByVal state As Object)
        On Error Resume Next
        Me.BeginInvoke(New MethodInvoker(AddressOf UpdateProgressFromTimer))
    End Sub

    ''' <summary>
    ''' Form1 holds the progress range and position, so the bar only ever reflects what other code
    ''' last stored there.
    ''' </summary>
    Private Sub UpdateProgressFromTimer()
        On Error Resume Next
        Me.UploadProgress.MaxValue = Form1.ThePBMax
        Me.UploadProgress.Value = Form1.ThePBValue
    End Sub

    ''' <summary>
    ''' Stops the timer so its callbacks stop queuing updates onto a form that no longer exists.
    ''' </summary>
    Private Sub BlockedItemForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        On Error Resume Next
        If oTimer IsNot Nothing Then oTimer.Dispose()
    End Sub
    ''' <summary>
    ''' Created in Load and disposed both here and in MinimizeButton_Click; disposing a
    ''' Threading.Timer a second time does nothing.
    ''' </summary>
    Dim oTimer As Threading.Timer

    Public Sub BlockedItemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Reset on every load because MinimizeButton_Click and CancelScanNow_Click set this shared
        ' flag to True.
        Form1.CancelFileCheck = False

        Me.BackgroundImage = My.Resources.PopUpSmall

        Me.UploadProgress.Visible = True
        Me.UploadProgress.Value = 0
        Me.UploadProgress.GradientColor1 = Color.FromArgb(108, 181, 228)
        Me.UploadProgress.GradientColor2 = Color.FromArgb(0, 89, 169)

        ' The first tick comes after 100 ms and later ticks every 100 ms, so the bar refreshes
        ' about ten times a second.
        Dim stateTimer As New System.Threading.TimerCallback(AddressOf OnTimedEvent)

        ' 1000 = 1 sec 
        oTimer = New System.Threading.Timer(stateTimer, Nothing, 100, 100)

        ' Uses the screen's full bounds rather than its working area; on a 1920x1080 screen the
        ' top-left corner lands at (1618, 835).
        Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 302, Screen.PrimaryScreen.Bounds.Height - 245)
        ' BackColor matches TransparencyKey, so every client-area pixel of that colour is drawn
        ' transparent.
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)


        Me.SuspProgram.Visible = False
        Me.ThreatPrevented.Visible = False
        Me.ThreatPrevented.ForeColor = Color.FromArgb(237, 41, 43)
        Me.TopMost = True

        Dim CurControl As Control
        Dim Resources As New System.ComponentModel.ComponentResourceManager(GetType(BlockedItemForm))


        ' Only direct children of the form are visited. The listed names are skipped, and several
        ' of them are the controls whose Text the allow and deny handlers read item data from, so
        ' ApplyResources does not overwrite that data.
        For Each CurControl In Me.Controls
            If CurControl.Name <> "DescriptionTxt" And CurControl.Name <> "NotifyTextCaption" And CurControl.Name <> "PublisherTxt" And CurControl.Name <> "LocationHolder" And CurControl.Name <> "CommandLineHolder" And CurControl.Name <> "OverrideHolder" And CurControl.Name <> "HashHolder" _
                And CurControl.Name <> "NotifiedHappened" And CurControl.Name <> "Install" And CurControl.Name <> "NotifiedHappened" Then
                Resources.ApplyResources(CurControl, CurControl.Name, New System.Globalization.CultureInfo(Form1.Language))
                Application.DoEvents()
            End If
        Next

        Me.DenyAppNotify.Visible = False
        Me.AllowAppNotify.Visible = False
        Me.TopMost = True

        ' When this setting is the string "False", Load returns before FadeIN, so neither the fade
        ' nor the HideNF interval update happens.
        If Form1.SetupGrid(16, 1) = "False" Then
            Exit Sub
        End If

        FadeIN()
    End Sub

    ''' <summary>
    ''' Blocks the UI thread while it fades in, sleeping 15 ms per step, so the whole fade takes
    ''' roughly (FadePower - 1) * 15 ms.
    ''' </summary>
    Public Sub FadeIN()
        On Error Resume Next
        Me.Opacity = 0.1
        Me.Visible = True

        Dim q As Integer
        Dim FadePower As Integer
        Dim StepPower As Double = 0.1

        Dim MyIniFile As New WriteReadKey.IniFile(Form1.InstallDirIS & "Settings.ini")

        ' Maps the Transparent setting to a final opacity in tenths; an unrecognised value leaves
        ' FadePower at 0, the loop never runs and the form stays at 0.1 opacity.
        If MyIniFile.GetString("Notifications", "Transparent", "100 Percent") = "100 Percent" Then FadePower = 10
        If MyIniFile.GetString("Notifications", "Transparent", "100 Percent") = "80 Percent" Then FadePower = 8
        If MyIniFile.GetString("Notifications", "Transparent", "100 Percent") = "50 Percent" Then FadePower = 5
        If MyIniFile.GetString("Notifications", "Transparent", "100 Percent") = "30 Percent" Then FadePower = 3

        ' Sets the shared HideNF timer from the Duration setting; an unrecognised value leaves its
        ' interval unchanged.
        If MyIniFile.GetString("Notifications", "Duration", "45 Seconds") = "10 Seconds" Then Form1.HideNF.Interval = 10000
        If MyIniFile.GetString("Notifications", "Duration", "45 Seconds") = "15 Seconds" Then Form1.HideNF.Interval = 15000
        If MyIniFile.GetString("Notifications", "Duration", "45 Seconds") = "30 Seconds" Then Form1.HideNF.Interval = 30000
        If MyIniFile.GetString("Notifications", "Duration", "45 Seconds") = "45 Seconds" Then Form1.HideNF.Interval = 45000
        If MyIniFile.GetString("Notifications", "Duration", "45 Seconds") = "60 Seconds" Then Form1.HideNF.Interval = 60000

        MyIniFile = Nothing

        ' Opacity climbs from 0.1 by 0.1 for FadePower - 1 steps. "80 Percent" gives seven steps,
        ' from 0.1 to 0.8. Rounding after each step keeps floating-point drift from creeping into
        ' the comparisons.
        For q = 1 To FadePower - 1
            Me.Opacity = Me.Opacity + StepPower
            Me.Opacity = Math.Round(Me.Opacity, 1)
            System.Threading.Thread.Sleep(15)
            Refresh()
        Next

        Form1.ColorizeObjects()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Widens a suffix one character at a time from the right. The first suffix that contains the
    ''' character starts at its last occurrence, so the result is the text after it:
    ''' "C:\dir\app.exe" with "\" gives "app.exe". If the character is absent, the whole string
    ''' comes back.
    ''' </summary>
    Private Function ReadToCharFromRight(ByVal LookForThisChar As String, ByVal TheString As Object)
        On Error Resume Next
        Dim q As Integer
        Dim ReadToChar As String
        ReadToChar = Nothing
        q = 0
        On Error Resume Next
        For q = 1 To Len(TheString)
            ReadToChar = Strings.Right(TheString, q)
            If InStr(1, ReadToChar, LookForThisChar, CompareMethod.Binary) Then
                ReadToChar = Strings.Right(TheString, q - 1)
                q = Len(TheString)
            End If
        Next
        Return ReadToChar
    End Function

    ''' <summary>
    ''' Turning the timer off and on again restarts its countdown, so the popup's timer starts over
    ''' while the pointer moves over it.
    ''' </summary>
    Private Sub NotifyForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        On Error Resume Next
        Form1.HideNF.Enabled = False
        Form1.HideNF.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the text before the first occurrence of the character: "name|value" with "|" gives
    ''' "name". If the character is absent, the whole string comes back, and an empty input returns
    ''' Nothing.
    ''' </summary>
    Public Function ReadToCharFromLeft(ByVal LookForThisChar As String, ByVal TheString As Object) As String
        On Error Resume Next
        Dim q As Long
        Dim ReadToChar As String
        ReadToChar = Nothing ' Clear the variable so we don't constantly grow it and cause
        ' an out of memory error.
        ' Now do the real work.
        For q = 1 To Len(TheString)
            ReadToChar = Strings.Left(TheString, q)

            If InStr(1, ReadToChar, LookForThisChar, CompareMethod.Binary) Then
                ReadToChar = Strings.Left(TheString, q - 1)
                q = Len(TheString) ' Fastest way to exit the for.
            End If
        Next
        Return ReadToChar
    End Function

    Private Sub AllowAppNotify_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
    End Sub

    Private Sub AllowAppNotify_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Puts back the idle image once the pointer leaves the button.
    ''' </summary>
    Private Sub AllowAppNotify_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Me.AllowAppNotify.BackgroundImage = My.Resources.allowRegButtn
    End Sub

    Private Sub DenyAppNotify_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub DenyAppNotify_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    Private Sub DenyAppNotify_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Me.DenyAppNotify.BackgroundImage = My.Resources.blockregbuttn
    End Sub

    ''' <summary>
    ''' Signals the running check to stop and zeroes the shared progress so the next popup starts
    ''' empty. The timer is stopped before Close so no update is queued while the form closes.
    ''' </summary>
    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        On Error Resume Next
        Form1.CancelFileCheck = True
        Form1.ThePBMax = 0
        Form1.ThePBValue = 0
        oTimer.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler and the two after it swap between the pressed, hover and normal images of the
    ''' close button.
    ''' </summary>
    Private Sub MinimizeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinimizeButton.MouseDown
        On Error Resume Next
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

    ''' <summary>
    ''' Opens the help web page in the default browser when the network-attack label is showing;
    ''' otherwise it shows HelpForm on top. HelpPic_Click below does the same.
    ''' </summary>
    Private Sub FileHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FileHelp.LinkClicked
        If Me.NetAttackLabel.Visible = True Then
            Process.Start("http://www.product-help.example/node/111")
        Else
            HelpForm.Show()
            HelpForm.TopMost = True
        End If
    End Sub

    Private Sub HelpPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpPic.Click
        If Me.NetAttackLabel.Visible = True Then
            Process.Start("http://www.product-help.example/node/111")
        Else
            HelpForm.Show()
            HelpForm.TopMost = True
        End If
    End Sub
    Private Sub OA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        ' Password gate: shows EnterPassword and pumps messages until that form hides.
        ' PasswordVerified then tells whether it passed, and it is reset to False so that each
        ' later action needs a fresh verification.
        If IsPassEnabled.IsPasswordEnabled = True Then
            EnterPassword.Show()
            While (EnterPassword.Visible = True)
                Application.DoEvents()
                Threading.Thread.Sleep(1)
                Application.DoEvents()
            End While
            If Form1.PasswordVerified = False Then
                Exit Sub
            Else
                Form1.PasswordVerified = False
            End If
        End If

        Me.Hide()
        Dim TempStreamWriter As IO.StreamWriter
        Dim TempWordHolder As String = Nothing
        Dim ListFileLoc As String
        Dim HashData As String
        ' Hashes the file on disk instead of using HashHolder, unlike AllowAppNotify_Click.
        HashData = MD5_ver2.MD5File2(Strings.LTrim(Me.LocationHolder.Text))
        Form1.MiddleManSend.SetText(Form1.TheIPCName & "|" & "WhitelistItem" & "=" & HashData)

        ListFileLoc = Form1.InstallDirIS & "bp_a.dat"
        ' Append mode creates the file if needed and adds one hash per line, so earlier entries
        ' are kept.
        TempStreamWriter = New IO.StreamWriter(ListFileLoc, True)
        TempStreamWriter.WriteLine(HashData)
        TempStreamWriter.Close()

        ' Relaunching only happens when the notice was about an application that was blocked, not
        ' for other kinds of notice.
        If Me.NotifiedHappened.Text = "Application Blocked" Then
            If InStr(Me.CommandLineHolder.Text, ".msi") Then
                Dim CommLinLess As String = Me.CommandLineHolder.Text
                CommLinLess = Strings.LTrim(Strings.RTrim(CommLinLess))
                CommLinLess = Strings.Replace(CommLinLess, Chr(34), Nothing)
                CommLinLess = Chr(34) & CommLinLess & Chr(34)
                MiddleMan.AskInstallLaunchedPID.StartInfo.Arguments = MiddleMan.AskInstallCommand
                MiddleMan.AskInstallLaunchedPID.StartInfo.FileName = "msiexec"
                MiddleMan.AskInstallLaunchedPID.Start()
            Else
                Dim CommLinLess As String
                CommLinLess = Me.CommandLineHolder.Text
                CommLinLess = Strings.LTrim(Strings.RTrim(CommLinLess))
                CommLinLess = Strings.Replace(CommLinLess, Chr(34), Nothing)
                CommLinLess = Chr(34) & CommLinLess & Chr(34)
                MiddleMan.AskInstallLaunchedPID.StartInfo.FileName = CommLinLess
                MiddleMan.AskInstallLaunchedPID.Start()
            End If
        End If

        WriteToWhitelistGrid(Path.GetFileName(Strings.LTrim(Me.LocationHolder.Text)), Strings.LTrim(Me.LocationHolder.Text), HashData, True, Form1.LanguageConversionForImagePaths("System.String", "Allow", ""))
        Me.Dispose()
    End Sub

    Public Sub AllowAppNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowAppNotify.Click
        On Error Resume Next
        If IsPassEnabled.IsPasswordEnabled = True Then
            EnterPassword.Show()
            While (EnterPassword.Visible = True)
                Application.DoEvents()
                Threading.Thread.Sleep(1)
                Application.DoEvents()
            End While
            If Form1.PasswordVerified = False Then
                Exit Sub
            Else
                Form1.PasswordVerified = False
            End If
        End If

        ' Hiding first makes the popup vanish while the IPC message and the relaunch run; Dispose
        ' at the end releases it.
        Me.Hide()
        Dim Location As String = Nothing
        Dim HashData As String
        HashData = Strings.LTrim(Me.HashHolder.Text)
        ' With an IPC name of "Main", this sends "Main|WhitelistItem=<hash>".
        Form1.MiddleManSend.SetText(Form1.TheIPCName & "|" & "WhitelistItem" & "=" & HashData)
        WriteToWhitelistGrid(Path.GetFileName(Strings.LTrim(Me.LocationHolder.Text)), Strings.LTrim(Me.LocationHolder.Text), HashData, True, Form1.LanguageConversionForImagePaths("System.String", "Allow", ""))
        If Me.NotifiedHappened.Text = "Application Blocked" Then
            If InStr(Me.CommandLineHolder.Text, ".msi") Then
                Dim CommLinLess As String = Me.CommandLineHolder.Text
                If Me.CommandLineHolder.Text = "" Then CommLinLess = Me.LocationHolder.Text
                CommLinLess = Strings.LTrim(Strings.RTrim(CommLinLess))
                CommLinLess = Strings.Replace(CommLinLess, Chr(34), Nothing)
                CommLinLess = Chr(34) & CommLinLess & Chr(34)

                MiddleMan.AskInstallLaunchedPID.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                MiddleMan.AskInstallLaunchedPID.StartInfo.Arguments = MiddleMan.AskInstallCommand
                MiddleMan.AskInstallLaunchedPID.StartInfo.FileName = "msiexec"
                MiddleMan.AskInstallLaunchedPID.Start()
            Else
                Dim CommLinLess As String
                CommLinLess = Me.LocationHolder.Text
                CommLinLess = Strings.LTrim(Strings.RTrim(CommLinLess))
                CommLinLess = Strings.Replace(CommLinLess, Chr(34), Nothing)
                ' Recovers the original arguments by removing the program path from the front of
                ' the command line. For a location of C:\T\a.exe and a command line of
                ' "C:\T\a.exe" -x, the leading quote is removed, the path is matched
                ' case-insensitively and cut off, then the leftover quote is stripped, leaving -x.
                ' A command line that does not start with the path gives no arguments.
                Dim CmdArgs As String = Strings.Trim(Me.CommandLineHolder.Text)
                If CmdArgs.StartsWith("""") Then CmdArgs = Strings.Mid(CmdArgs, 2)
                If CmdArgs.StartsWith(CommLinLess, StringComparison.OrdinalIgnoreCase) Then CmdArgs = Strings.Trim(Strings.Mid(CmdArgs, Len(CommLinLess) + 1)) Else CmdArgs = ""
                If CmdArgs.StartsWith("""") Then CmdArgs = Strings.Trim(Strings.Mid(CmdArgs, 2))
                CommLinLess = Chr(34) & CommLinLess & Chr(34)
                If CmdArgs <> "" Then CommLinLess = CommLinLess & " " & CmdArgs
                ' Shell runs the quoted path with its arguments in a normal, focused window.
                Shell(CommLinLess, AppWinStyle.NormalFocus)
            End If
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' If hashing or sending the blacklist message throws, the popup is shown again and nothing
    ''' else happens.
    ''' </summary>
    Private Sub DenyApp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DenyAppNotify.Click
        Me.Hide()
        Try
            Form1.MiddleManSend.SetText(Form1.TheIPCName & "|" & "BlacklistItem" & "=" & MD5_ver2.MD5File2(Strings.LTrim(Me.LocationHolder.Text)) & "|" & Path.GetFileName(Me.LocationHolder.Text))
        Catch
            Me.Show()
            Exit Sub
        End Try

        Dim processList() As System.Diagnostics.Process
        Dim Process As System.Diagnostics.Process
        processList = System.Diagnostics.Process.GetProcesses()
        ' Processes whose MainModule cannot be read, such as protected or already-exited ones,
        ' throw and are skipped by the empty Catch.
        For Each Process In processList
            Try

                ' Both sides are upper-cased, so a module named "App.EXE" matches a location of
                ' "c:\x\app.exe".
                If Process.MainModule.ModuleName.ToUpper = Path.GetFileName(Strings.LTrim(Strings.UCase(Me.LocationHolder.Text))) Then
                    Process.Kill()
                End If
            Catch
            End Try
        Next

        WriteToWhitelistGrid(Path.GetFileName(Strings.LTrim(Me.LocationHolder.Text)), Strings.LTrim(Me.LocationHolder.Text), MD5_ver2.MD5File2(Strings.LTrim(Strings.UCase(Me.LocationHolder.Text))), True, Form1.LanguageConversionForImagePaths("System.String", "Deny", ""))
        Try
            Me.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Hides the button so it cannot be pressed twice, and sets the shared cancel flag that Load
    ''' clears.
    ''' </summary>
    Private Sub CancelScanNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelScanNow.Click
        Me.CancelScanNow.Visible = False
        Form1.CancelFileCheck = True
    End Sub

End Class
