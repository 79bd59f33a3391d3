#Region "Imports"
Imports System.ServiceProcess
Imports System.Text
Imports System.Diagnostics
Imports System.Threading
Imports System.IO.Compression
Imports System.Net.Sockets
Imports System.Web
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Security.Cryptography
Imports System.Windows.Forms.MouseEventArgs
Imports System.Object
Imports System.Windows.Forms.FormWindowState
Imports System.IO.Path
#End Region
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Firewall Rules"
    Private Sub HeuristicsSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeuristicsSwitch.Click
        On Error Resume Next
        ' Clicks are ignored while InSwitchTransistion is set or the subscription has expired.
        If InSwitchTransistion = True Then Exit Sub
        ' The expiry test compares display text with the translated EXPIRED string, so it relies
        ' on the same translation being used wherever that text is set.
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        If HeuristicsSwitchLabel.Text = "On" Then
            ' Row 2, column 1 of SetupGrid holds the heuristics flag that SaveAllSettings writes
            ' out.
            SetupGrid(2, 1) = False 'set disbaled
            HeuristicsSwitchLabel.Text = "Off"
            HeuristicsSwitch.BackgroundImage = My.Resources.OffSwitch
        Else
            SetupGrid(2, 1) = True 'set enabled 
            HeuristicsSwitchLabel.Text = "On"
            HeuristicsSwitch.BackgroundImage = My.Resources.OnSwitch
        End If
        SaveAllSettings()
    End Sub
    Private Sub FirewallSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirewallSwitch.Click
        On Error Resume Next
        ' Disabling the switch blocks repeat clicks while the service call runs. It is re-enabled
        ' at the end even if a step failed, because errors are skipped.
        FirewallSwitch.Enabled = False
        Dim _FirewallService As ServiceController
        _FirewallService = New ServiceController("MpsSvc")
        Dim SharedAccessService As ServiceController
        SharedAccessService = New ServiceController("SharedAccess")
        ' The label and image change before the service call, so they show the requested state,
        ' not the service's actual status.
        If FirewallSwitchLabel.Text = "On" Then
            FirewallSwitchLabel.Text = "Off"
            FirewallSwitch.BackgroundImage = My.Resources.OffSwitch
            ' Builds from 7600 on work on MpsSvc. Every earlier build stops or starts
            ' SharedAccess instead.
            If Environment.OSVersion.Version.Build >= 7600 Then
                ' Stop and Start are called only from exactly Running or Stopped, so a service in
                ' a pending state is left alone. Neither call waits for the service to reach its
                ' new state.
                If _FirewallService.Status = ServiceControllerStatus.Running Then
                    _FirewallService.Stop()
                End If
            Else
                If SharedAccessService.Status = ServiceControllerStatus.Running Then
                    SharedAccessService.Stop()
                End If
            End If
            ' This writes ControlSet001 directly and needs write access to HKLM. A Start value of
            ' 3 means manual start and 2 means automatic. If the key cannot be opened, OpenSubKey
            ' returns Nothing and the error on SetValue is skipped.
            Dim KeyNew1 As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\services\MpsSvc", True)
            KeyNew1.SetValue("Start", 3, RegistryValueKind.DWord)
            KeyNew1.Close()
        Else
            FirewallSwitchLabel.Text = "On"
            FirewallSwitch.BackgroundImage = My.Resources.OnSwitch
            Dim KeyNew1 As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\services\MpsSvc", True)
            KeyNew1.SetValue("Start", 2, RegistryValueKind.DWord)
            KeyNew1.Close()
            If Environment.OSVersion.Version.Build >= 7600 Then
                If _FirewallService.Status = ServiceControllerStatus.Stopped Then
                    _FirewallService.Start()
                End If
            Else
                If SharedAccessService.Status = ServiceControllerStatus.Stopped Then
                    SharedAccessService.Start()
                End If
            End If
        End If
        _FirewallService.Dispose()
        SharedAccessService.Dispose()
        FirewallSwitch.Enabled = True
    End Sub
#End Region
#Region "Realtime AV Rules"

    Private Sub RealtimeSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealtimeSwitch.Click
        On Error Resume Next
        If InSwitchTransistion = True Then Exit Sub
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        RealtimeSwitch.Enabled = False
        ' Cloud protection follows real-time protection in both directions. CloudSwitch_Click
        ' refuses changes while real-time is Off, so cloud is never shown On by itself.
        If RealtimeSwitchLabel.Text = "On" Then
            RealtimeSwitchLabel.Text = "Off"
            RealtimeSwitch.BackgroundImage = My.Resources.OffSwitch
            CloudSwitchLabel.Text = "Off"
            CloudSwitch.BackgroundImage = My.Resources.OffSwitch
            ' DoEvents repaints the switches before the protection call, which can take a while.
            ' It also handles pending input, which is why RealtimeSwitch is disabled first.
            Application.DoEvents()
            DisableProtection()
        Else
            RealtimeSwitchLabel.Text = "On"
            RealtimeSwitch.BackgroundImage = My.Resources.OnSwitch
            CloudSwitchLabel.Text = "On"
            CloudSwitch.BackgroundImage = My.Resources.OnSwitch
            Application.DoEvents()
            EnableProtection()
        End If
        RealtimeSwitch.Enabled = True
    End Sub
    Private Sub CloudSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloudSwitch.Click
        On Error Resume Next
        If InSwitchTransistion = True Then Exit Sub
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        ' Cloud cannot be toggled while real-time protection is Off.
        If RealtimeSwitchLabel.Text = "Off" Then Exit Sub
        If CloudSwitchLabel.Text = "On" Then
            CloudSwitchLabel.Text = "Off"
            CloudSwitch.BackgroundImage = My.Resources.OffSwitch
        Else
            CloudSwitchLabel.Text = "On"
            CloudSwitch.BackgroundImage = My.Resources.OnSwitch
        End If
        SaveAllSettings() ' write settings to disk
    End Sub

#End Region
#Region "Scheduled Scanning"
    Private Sub IsScanTime_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles IsScanTime.Tick
        On Error Resume Next
        If ScanIsRunning = True Then Exit Sub
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        If InScanTime = True Then Exit Sub
        InScanTime = True ' Ensure scan doesnt run twice if this function gets called twice.
        Dim IniFile As New IniFile(Application.StartupPath + "\Settings.ini")
        If IniFile.GetString("Schedule", "Enabled", "False") = "False" Then
            ' Every exit after InScanTime is set has to clear it again, or no later tick will ever
            ' scan.
            InScanTime = False
            Exit Sub
        End If
        Dim TheTime As String = IniFile.GetString("Schedule", "Time", "1 AM")
        If InStr(TheTime, "AM") > 0 Or InStr(TheTime, "PM") > 0 Then
            TheTime = TimeConvert.ConvertTime(TheTime)
        End If
        Dim TheDay As String = IniFile.GetString("Schedule", "Date", "")
        Dim TheType As String = Replace(IniFile.GetString("Schedule", "Type", "Quick"), " Scan", "")
        Dim TheRepeat As String = IniFile.GetString("Schedule", "Repeat", "Weekly")
        Dim TheLast As String = IniFile.GetString("Schedule", "Last", "")
        Dim CheckLast As Object
        If TheLast = "" Then
            CheckLast = ""
        Else
            CheckLast = TheLast
        End If
        ' The Date setting is compared with DayOfWeek.ToString, so it has to hold that exact
        ' weekday name. Daily ignores it. A Repeat value other than Daily, Weekly or Monthly never
        ' scans.
        Dim M As String
        ' ---------------------------- Start routine to check for day to day ----------------
        If DateAndTime.Now.DayOfWeek.ToString = TheDay Or TheRepeat = "Daily" Then
            'should scan today
            M = Strings.Format(System.DateTime.Now, "HH:mm")
            ' The scan starts only while the current minute equals TheTime, so the timer has to
            ' tick at least once inside that minute, and ConvertTime's output has to use the same
            ' "HH:mm" form for a match.
            If M = TheTime Then
                'Should scan now
                If TheRepeat = "Daily" Then
                    'Daily repeat 
                    If CheckLast = "" Then
                        If TheType = "Complete" Then
                            ' AutoRemove holds the schedule's Remove setting only while the
                            ' scheduled scan runs. Resetting it afterwards keeps manual scans from
                            ' inheriting it.
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            ' Last is written before the scan starts, so a scan that is canceled
                            ' or fails still counts as this period's run. The scan runs
                            ' synchronously inside this tick.
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            CompleteScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        Else
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            QuickScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        End If
                    ElseIf DateDiff(DateInterval.Day, CDate(CheckLast), System.DateTime.Now) > 0 Then
                        If TheType = "Complete" Then
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            CompleteScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        Else
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            QuickScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        End If
                    End If
                End If
                If TheRepeat = "Weekly" Then
                    'Weekly repeat 
                    If CheckLast = "" Then
                        If TheType = "Complete" Then
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            CompleteScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        Else
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            QuickScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        End If
                    ElseIf DateDiff(DateInterval.Day, CDate(CheckLast), System.DateTime.Now) > 6 Then
                        If TheType = "Complete" Then
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            CompleteScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        Else
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            QuickScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        End If
                    End If
                End If
                If TheRepeat = "Monthly" Then
                    'Monthly repeat 
                    If CheckLast = "" Then
                        If TheType = "Complete" Then
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            CompleteScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        Else
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            QuickScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        End If
                    ElseIf DateDiff(DateInterval.Day, CDate(CheckLast), System.DateTime.Now) > 27 Then
                        If TheType = "Complete" Then
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            CompleteScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        Else
                            AutoRemove = IniFile.GetString("Schedule", "Remove", True)
                            IniFile.WriteString("Schedule", "Last", System.DateTime.Now)
                            QuickScanButton_Click(Me, Nothing)
                            AutoRemove = False
                        End If
                    End If
                End If
            End If
        End If
        IniFile = Nothing
        InScanTime = False
    End Sub
#End Region

    Private Sub CloudAVLabel_Click(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        InfoForm.Line1.Text = LanguageConversionForImagePaths("System.String", "MelleDor Security utilizes the cloud to quickly detect new threats, protecting you without the need for definition updates", "")
        InfoForm.Show()
    End Sub
    Private Sub RealtimeLabel_Click(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        InfoForm.Line1.Text = LanguageConversionForImagePaths("System.String", "MelleDor Security prevents zero-day threats with advanced prevention techniques", "")
        InfoForm.Show()
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetectedButton.Click
        On Error Resume Next
        DetectedButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DetectedButton", "Down")
        QuarButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "QuarButton", "Normal")
        WhitelistButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "WhitelistButton", "Normal")
        HistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "HistoryButton", "Normal")
        DetectedGrid.BringToFront()
        DetectedGrid.Visible = True
        QuarantinedGrid.SendToBack()
        QuarantinedGrid.Visible = False
    End Sub
    Private Sub PictureBox3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuarButton.Click
        On Error Resume Next
        QuarButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "QuarButton", "Down")
        DetectedButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DetectedButton", "Normal")
        WhitelistButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "WhitelistButton", "Normal")
        HistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "HistoryButton", "Normal")
        DetectedGrid.SendToBack()
        DetectedGrid.Visible = False
        QuarantinedGrid.Visible = True
        QuarantinedGrid.BringToFront()
    End Sub
    Private Sub SendToTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendToTray.Click
        On Error Resume Next
        ' The form ends up hidden, minimized and sized 0 by 0, so whatever shows it again has to
        ' restore both Size and WindowState.
        Me.Visible = False ' Hide To Tray
        Me.Size = New Size(0, 0)
        Me.WindowState = FormWindowState.Minimized
        Me.Visible = True
        Me.Hide()
    End Sub
    Private Sub PictureBox4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If ScanIsRunning = True Then Exit Sub
        If SettingsPanel.Visible = True Then Exit Sub
        HideAllPanels(SettingsPanel)
        ' Selecting row 0 and raising SetupGrid_Click opens the first settings page. Nothing opens
        ' while a scan runs or while the panel is already shown.
        SetupGrid.RowSel = 0
        SetupGrid_Click(Me, e)
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
    End Sub

    Private Sub SendToTray_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SendToTray.MouseDown
        SendToTray.BackgroundImage = My.Resources.closefinalclick
    End Sub
    Private Sub SendToTray_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles SendToTray.MouseEnter
        SendToTray.BackgroundImage = My.Resources.closeMouOvr
    End Sub
    Private Sub SendToTray_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles SendToTray.MouseLeave
        SendToTray.BackgroundImage = My.Resources.closenormal
    End Sub
    Private Sub RenewSub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RenewSub.Click
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.vendor.example/products/personal")
    End Sub
    Private Sub ContactSupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContactSupport.Click
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.vendor.example/support")
    End Sub
    Private Sub LearnMoreAboutBP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LearnMoreAboutBP.Click
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub
    Private Sub EnterKey_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnterKey.Click
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
        ' On first display, Show runs SignupForm's Load before the settings below are applied, so
        ' Load sees their previous values. These settings put the form in key-entry mode with
        ' trial and remind-later unavailable.
        SignupForm.Show()
        SignupForm.ShowingFromKeyRequest = True
        SignupForm.RemindLater.Visible = False
        SignupForm.CloseButton.Visible = True
        SignupForm.Trial.Enabled = False
        SignupForm.Purchase.Checked = True
        SignupForm.KeyField.Focus()
    End Sub
    Private Sub PurchaseClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PurchaseClick.Click
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.vendor.example/products/personal")
        Me.Close()
    End Sub

    Private Sub CancelUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelUpdates.Click
        On Error Resume Next
        Dim updateservice As New ServiceController()
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        EnableProtection()
        ' The update thread stops only when it next reads CancelUpdatesNow. This handler does not
        ' wait for it.
        CancelUpdatesNow = True 'Stop the update thread
        HideAllPanels(StatusPanel)
    End Sub
    Private Sub ChangeSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChangeSettings.Click
        On Error Resume Next
        Call MainSettingsButton_Click(Me, e)
    End Sub

#Region "Scan code"
    Public Sub CompleteScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompleteScanButton.Click
        On Error Resume Next
        ScanActivity.Visible = True
        ' The balloon appears only while the window is minimized.
        If Me.WindowState = FormWindowState.Minimized Then
            NotifierMain.BalloonTipIcon = ToolTipIcon.Info
            NotifierMain.BalloonTipTitle = "MelleDor Security"
            NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "Complete Scan Started...", "")
            NotifierMain.Text = LanguageConversionForImagePaths("System.String", "Scanning Your Computer...", "")
            NotifierMain.ShowBalloonTip(1000)
        End If
        WriteLog(LanguageConversionForImagePaths("System.String", "Complete Scan Started...", "")) ' Write begun to the log
        Dim IniFile As New IniFile(Application.StartupPath + "\Settings.ini")
        ' LastScan is recorded before the connectivity check, so an attempt stopped for lack of
        ' internet still shows as the last scan. The value is the culture-formatted date followed
        ' by the time of day.
        IniFile.WriteString("LastScan", "Date", System.DateTime.Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate))
        LastScanText.Text = System.DateTime.Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate)
        LastScanLight.BackgroundImage = My.Resources.checkSmall
        TheScanTypeLabel.Text = LanguageConversionForImagePaths("System.String", "Complete Scan Process", "")
        Call InitScan() ' set vars for scan
        Call CheckInternet()
        If CheckForConnectivity = False Then
            MsgBox(LanguageConversionForImagePaths("System.String", "Please connect to the internet before scanning your computer.", ""), MsgBoxStyle.Information)
            Call StopScanButton_Click(Me, Nothing)
            Exit Sub
        End If
        Call StartMD5Scan(False)  ' find and block  known threats
        ' The file pass runs only when the MD5 pass has left entries in BuildList.
        If Form1.LockClass.BuildList.Count > 0 Then Call StartFileScan()
        Call FinishScan()
        If StopScan Then
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Canceled", "")
            ScanActivity.Visible = False
        Else
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Complete", "")
            ScanActivity.Visible = False
        End If
    End Sub
    Public Sub QuickScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickScanButton.Click
        On Error Resume Next
        ScanActivity.Visible = True
        TheScanTypeLabel.Text = LanguageConversionForImagePaths("System.String", "Quick Scan Process", "")
        If Me.WindowState = FormWindowState.Minimized Then
            If FirstRunForm.Visible = False Then ' prevents ugly ballontips from appearing when activation is required.
                NotifierMain.BalloonTipIcon = ToolTipIcon.Info
                NotifierMain.BalloonTipTitle = "MelleDor Security"
                NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "Quick Scan Started...", "")
                NotifierMain.Text = LanguageConversionForImagePaths("System.String", "Scanning Your Computer...", "")
                NotifierMain.ShowBalloonTip(1000)
            End If
        End If
        Dim IniFile As New IniFile(Application.StartupPath + "\Settings.ini")
        IniFile.WriteString("LastScan", "Date", System.DateTime.Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate))
        LastScanText.Text = System.DateTime.Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate)
        LastScanLight.BackgroundImage = My.Resources.checkSmall
        Call InitScan() ' set vars for scan
        Call CheckInternet()
        If CheckForConnectivity = False Then
            MsgBox(LanguageConversionForImagePaths("System.String", "Please connect to the internet before scanning your computer.", ""), MsgBoxStyle.Information)
            Call StopScanButton_Click(Me, Nothing)
            Exit Sub
        End If
        Call StartMD5Scan(True)  ' find and block  known threats
        ' On a first run, BuildList is cleared so only the MD5 pass runs.
        If FirstRunForm.FirstRunBool = True Then
            Form1.LockClass.BuildList.Clear()
        End If
        If Form1.LockClass.BuildList.Count > 0 Then Call StartFileScan()
        Call FinishScan()
        If (StopScan = True) Then
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Canceled", "")
            ScanActivity.Visible = False
        Else
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Complete", "")
            ScanActivity.Visible = False
        End If
        WriteLog(LanguageConversionForImagePaths("System.String", "Scan Complete", "")) ' Write complete to the log
        ScanActivity.Visible = False
    End Sub
    Private Sub PauseScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseScanButton.Click
        On Error Resume Next
        ' The scan code reads PauseScan, and a second click resumes. This handler does not wait
        ' for the scan to react.
        If PauseScan = True Then
            PauseScan = False
        Else
            PauseScan = True
        End If
    End Sub
#End Region

End Class
