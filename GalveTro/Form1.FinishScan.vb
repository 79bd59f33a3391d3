Option Explicit On
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports pbar.AppUpdate
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub FinishScan()
        On Error Resume Next
        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Analyzing Results...", "")
        TheStatus.Invalidate()
        TheStatus.Refresh()
        oTimer.Dispose()

        Thread.Sleep(250)
        If ThreatsArray.Count > 0 Then
            Dim tStart As New Thread(AddressOf ShowThreats)
            tStart.Start()
            While tStart.IsAlive
                Application.DoEvents()
                Thread.Sleep(5)
            End While
            ThreatPanel.BackgroundImage = My.Resources.FixNowPage
            ThreatPanel.Visible = True
            HideAllPanels(ThreatPanel)
            ThreatsDetectedGrid.Text = ThreatCount
            SuspiciousFiles.Text = SuspiciousCount
            TrackingDetectedSub.Text = CookieCount
        Else
            FinishClean.Visible = True
            ThreatsDetectedGrid.Text = "0"
            SuspiciousFiles.Text = "0"
            TrackingDetectedSub.Text = "0"
        End If
        ThreatsDetectedHome.Text = CDbl(ThreatsDetectedHome.Text) + ThreatsArray.Count
        If SetupGrid(2, 1) = True Then
            SuspiciousFiles.Text = SuspiciousCount
        Else
            SuspiciousFiles.Text = "0"
        End If

        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Complete", "")
        ScanActivity.Visible = False
        ScanPercent.Text = ""
        ScanIsRunning = False
        SaveAllSettings()

        If ThreatCount > 0 Then
            NotifierMain.BalloonTipIcon = ToolTipIcon.Warning
            NotifierMain.BalloonTipTitle = "MelleDor Security - " & LanguageConversionForImagePaths("System.String", "Scan Results", "")
            NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "Threats Detected", "") & ":       " & ThreatCount & vbCrLf & LanguageConversionForImagePaths("System.String", "Suspicious Detected", "") & ":  " & SuspiciousCount & vbCrLf & LanguageConversionForImagePaths("System.String", "Tracking Cookies", "") & ":       " & CookieCount
            NotifierMain.ShowBalloonTip(1000)
            If AutoRemove = True Then CleanupButton_Click(Me, Nothing)
        Else
            NotifierMain.BalloonTipIcon = ToolTipIcon.Info
            NotifierMain.BalloonTipTitle = "MelleDor Security - " & LanguageConversionForImagePaths("System.String", "Scan Results", "")
            NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "Threats Detected", "") & ":       " & ThreatCount & vbCrLf & LanguageConversionForImagePaths("System.String", "Suspicious Detected", "") & ":  " & SuspiciousCount & vbCrLf & LanguageConversionForImagePaths("System.String", "Tracking Cookies", "") & ":       " & CookieCount
            NotifierMain.ShowBalloonTip(1000)
            If AutoRemove = True Then HideAllPanels(StatusPanel)
        End If

        Thread.Sleep(50)
        ScanProgress.Value = 0
        ThreatGrid.Cols(0).AllowEditing = False
        ThreatGrid.Cols(1).AllowEditing = True
        ThreatGrid.Cols(2).AllowEditing = False
        ThreatGrid.Cols(3).AllowEditing = False
        ThreatGrid.Cols(4).AllowEditing = False
    End Sub
    Public Sub WriteDetected(ByVal Type As String, ByVal Action As String, ByVal Threat As String, ByVal Location As String, ByVal Rating As String, ByVal SaveToFile As Boolean)
        On Error Resume Next
        If DetectedGrid.Rows.Count > 1000 Then DetectedGrid.RemoveItem(1)
        DetectedGrid.AddItem(Type & vbTab & Action & vbTab & Threat & vbTab & Location & vbTab & Rating)
        If SaveToFile = True Then DetectedGrid.SaveGrid(InstallDirIS & "Detected.dat", FileFormatEnum.Binary, FileFlags.None)
    End Sub
    Public Sub MD5Thread()
        On Error Resume Next
        Dim Result As String
        Dim Waiter As Integer
        Dim ResultsName As String
        Dim Server As String
        Dim HashListName As String
        'Some settings to define how to scan
        Dim Compressed, ExecutablesOnly As Boolean
        Control.CheckForIllegalCrossThreadCalls = False
        ScanProgress.Value = 0
        If LanguageConversionForImagePaths("System.Windows.Forms.ComboBox", "ScanType", SetupGrid(1, 1)) = "Executables" Then
            ExecutablesOnly = True
        Else
            ExecutablesOnly = False
        End If
        If SetupGrid(3, 1) = True Then
            Compressed = True
        Else
            Compressed = False
        End If
        Dim ThreadSplit() As String = Split(Thread.CurrentThread.Name, "!^!")
        Dim MulDir() As String = Split(ThreadSplit(0), "|")
        Dim cc As Integer

        cc = 0
        FirstRunForm.TheOfSteps = "1 - 6"
        OnCount = 0
        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Preparing To Scan...", "")
        If RightClickScan = True Then ExecutablesOnly = False
        If RightClickScan = True Then Compressed = True
        For cc = 0 To UBound(MulDir)
            If MulDir(cc) <> "" Then
                GetNumFiles(MulDir(cc), True, Compressed, ExecutablesOnly, Nothing)
            End If
        Next
        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Your Computer...", "")

        ScanProgress.MaxValue = FilesFoundCount + LockClass.BuildList.Count
        FirstRunForm.TheMax = FilesFoundCount + LockClass.BuildList.Count
        FirstRunForm.TheOfSteps = "2 - 6"

        For cc = 0 To UBound(MulDir)
            If MulDir(cc) <> "" Then
                Search(MulDir(cc), True, Compressed, ExecutablesOnly, Nothing)
            End If
        Next
        Do While Interlocked.Read(SpawnedThreads) <> Interlocked.Read(ThreadsComplete)
            Waiter += 5
            If Waiter > 60000 Then Exit Do
            Thread.Sleep(5)
            Application.DoEvents()
            If StopScan = True Then Exit Do
        Loop

        HashListName = GetRandomNumber()
        ResultsName = GetRandomNumber()
        Server = GetRandomServer()

        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Analyzing Results...", "")
        TheStatus.Invalidate()
        TheStatus.Refresh()

        DumpFile(Application.StartupPath & "\" & HashListName & ".dat")
        FirstRunForm.TheOfSteps = "3 - 6"
        Result = UploadAndScan(Application.StartupPath & "\" & HashListName & ".dat", Server)
        FirstRunForm.TheOfSteps = "4 - 6"
        If Result = Nothing OrElse Not DownloadChunksNoPbar("http://" & Server & ":7601/ScanMe/" & "DONE_" & Result, InstallDirIS & ResultsName & ".dat") Then
            MsgBox(LanguageConversionForImagePaths("System.String", "Please connect to the internet before scanning your computer.", ""), MsgBoxStyle.Information)
            StopScan = True
        Else
            FirstRunForm.TheOfSteps = "5 - 6"
            RemoveGoodsFromMainList(Application.StartupPath & "\" & ResultsName & ".dat")
            FirstRunForm.TheOfSteps = "6 - 6"
        End If
        Kill(Application.StartupPath & "\" & HashListName & ".dat")
        Kill(Application.StartupPath & "\" & ResultsName & ".dat")
    End Sub
    Private Function AlreadyRunning() As Boolean
        Dim ThisProcess As Process = Process.GetCurrentProcess()
        Dim CurrentId As Integer = ThisProcess.Id
        Dim sessionId As Integer = ThisProcess.SessionId
        Dim MyWrit As System.IO.StreamWriter

        For Each Proc As Process In Process.GetProcesses
            Try
                If System.IO.Path.GetFileName(LCase(Proc.MainModule.FileName)) = "melledor.exe" And sessionId = Proc.SessionId And CurrentId <> Proc.Id Then
                    AlreadyRunning = True
                    Try
                        MyWrit = New System.IO.StreamWriter(Application.StartupPath & "\max.dat", False)
                        MyWrit.WriteLine("")
                        MyWrit.Close()
                        Exit Try
                    Catch : End Try
                    Exit Function
                End If
            Catch : End Try
        Next
        AlreadyRunning = False
    End Function
    ''' <summary>
    ''' Save program settings to their proper .ini file.
    ''' </summary>
    Public Sub SaveAllSettings()
        On Error Resume Next
        Dim MyIni As New IniFile(Application.StartupPath & "\Settings.ini")
        MyIni.WriteString("Scanning", "FileTypesToScan", LanguageConversionForImagePaths("System.Windows.Forms.ComboBox", "ScanType", SetupGrid(1, 1)))
        MyIni.WriteString("Scanning", "Heuristics", SetupGrid(2, 1))
        MyIni.WriteString("Scanning", "Compressed", SetupGrid(3, 1))
        MyIni.WriteString("Scanning", "Exclusions", SetupGrid(4, 1))
        MyIni.WriteString("General", "Tamper", SetupGrid(7, 1))
        MyIni.WriteString("General", "Splash", SetupGrid(9, 1))
        MyIni.WriteString("Protection", "Realtime", SetupGrid(11, 1))
        MyIni.WriteString("Protection", "Password", LanguageConversionForImagePaths("System.Windows.Forms.ComboBox", "Password", SetupGrid(12, 1)))
        MyIni.WriteString("Updates", "Automatic", SetupGrid(14, 1))
        MyIni.WriteString("Notifications", "Display", SetupGrid(16, 1))
        MyIni.WriteString("Notifications", "Transparent", LanguageConversionForImagePaths("System.Windows.Forms.ComboBox", "Transparent", SetupGrid(17, 1)))
        MyIni.WriteString("Notifications", "Duration", LanguageConversionForImagePaths("System.Windows.Forms.ComboBox", "Seconds", SetupGrid(18, 1)))
        MyIni.WriteString("Home", "Quar", QuarFilesTextHome.Text)
        MyIni.WriteString("Home", "Deleted", RemovedFilesTextHome.Text)
        MyIni.WriteString("Home", "Detected", ThreatsDetectedHome.Text)
        MyIni.WriteString("Protection", "Cloud", CloudSwitchLabel.Text)
        MyIni = Nothing
    End Sub
    Public Sub ColorizeObjects()
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)

        ApprovalForm.BackColor = Color.FromArgb(50, 4, 4)
        ApprovalForm.TransparencyKey = Color.FromArgb(50, 4, 4)

        AskInstall.BackColor = Color.FromArgb(50, 4, 4)
        AskInstall.TransparencyKey = Color.FromArgb(50, 4, 4)

        BlockedItemForm.BackColor = Color.FromArgb(50, 4, 4)
        BlockedItemForm.TransparencyKey = Color.FromArgb(50, 4, 4)

        InfoForm.BackColor = Color.FromArgb(50, 4, 4)
        InfoForm.TransparencyKey = Color.FromArgb(50, 4, 4)

        NowProtected.BackColor = Color.FromArgb(50, 4, 4)
        NowProtected.TransparencyKey = Color.FromArgb(50, 4, 4)

        RebootPop.BackColor = Color.FromArgb(50, 4, 4)
        RebootPop.TransparencyKey = Color.FromArgb(50, 4, 4)

        ScanScheduler.BackColor = Color.FromArgb(50, 4, 4)
        ScanScheduler.TransparencyKey = Color.FromArgb(50, 4, 4)

        Subscription.BackColor = Color.FromArgb(50, 4, 4)
        Subscription.TransparencyKey = Color.FromArgb(50, 4, 4)

        ThreatsDetectedHome.ForeColor = Color.FromArgb(217, 34, 49)
        QuarFilesTextHome.ForeColor = Color.FromArgb(254, 189, 59)
        RemovedFilesTextHome.ForeColor = Color.FromArgb(0, 159, 255)
        VersionText2.ForeColor = Color.FromArgb(0, 159, 255)

        ScanProgress.GradientColor1 = Color.FromArgb(108, 181, 228)
        ScanProgress.GradientColor2 = Color.FromArgb(0, 89, 169)

        UpdateStatus.GradientColor1 = Color.FromArgb(108, 181, 228)
        UpdateStatus.GradientColor2 = Color.FromArgb(0, 89, 169)

        CleanProgress.GradientColor1 = Color.FromArgb(108, 181, 228)
        CleanProgress.GradientColor2 = Color.FromArgb(0, 89, 169)
    End Sub
End Class
