Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.ServiceProcess
Imports System.Web
Imports System.Threading
Imports Microsoft.Win32.SafeHandles
Imports System.Management


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region "Button Click Events"

    Private Sub MainStatusButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainStatusButton.Click
        On Error Resume Next
        If ScanIsRunning Then Exit Sub
        If StatusPanel.Visible = True Then Exit Sub
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Down")
        HideAllPanels(StatusPanel)

        DetectedGrid.Clear()
        QuarantinedGrid.Clear()
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
    End Sub


    Private Sub MainSettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSettingsButton.Click
        On Error Resume Next
        If ScanIsRunning Then Exit Sub
        If SettingsPanel.Visible = True Then Exit Sub

        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Down")
        HideAllPanels(SettingsPanel)
        DetectedGrid.Clear()
        QuarantinedGrid.Clear()

        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
    End Sub


    Private Sub MainUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainUpdateButton.Click
        On Error Resume Next
        If UpdatesPanel.Visible = True Then Exit Sub
        If ScanIsRunning Then Exit Sub
        DetectedGrid.Clear()
        QuarantinedGrid.Clear()
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Down")
        If SetupGrid.Item(14, 1).ToString = "False" Then UpdatesOn.Text = LanguageConversionForImagePaths("System.String", "No", "")
        If SetupGrid.Item(14, 1).ToString = "True" Then UpdatesOn.Text = LanguageConversionForImagePaths("System.String", "Yes", "")
        TheLastUpdate.Text = LastUpdate.Text

        Dim SettingsFile As New IniFile(Application.StartupPath & "\Settings.ini")
        SettingsFile.WriteString("LastUp", "Date", Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate))
        LastUpdate.Text = Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate)
        LastUpdateLight.BackgroundImage = My.Resources.checkSmall
        CheckingCaption.Text = LanguageConversionForImagePaths("System.String", "Checking For Updates...", "")
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
        CancelUpdatesNow = False
        HideAllPanels(UpdatesPanel)
        WriteLog("Checking For Program Updates")
        UpdateStatus.Refresh()
        RunUpdateCheck()

    End Sub

    Private Sub CleanupUpdates()
        FilesFound = Directory.GetFiles(InstallDirIS, "*.*")
        For Each SingleFileFound In FilesFound
            If InStr(Path.GetFileName(SingleFileFound), "_1") <> 0 Then

                NotifierMain.Visible = True
                NotifierMain.BalloonTipIcon = ToolTipIcon.Info
                NotifierMain.BalloonTipTitle = "MelleDor " & Application.ProductVersion
                NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "MelleDor Updated", "")
                ' The update thread shows its balloons on the UI thread: under Mono one shown from a thread with no message loop never closes.
                Invoke(New MethodInvoker(Sub() NotifierMain.ShowBalloonTip(1000)))

                Try
                    Kill(SingleFileFound)
                Catch : End Try
            End If
        Next

        FilesFound = Directory.GetFiles(InstallDirIS & "Updates", "*.*")
        For Each SingleFileFound In FilesFound
            Try
                Kill(SingleFileFound)
            Catch : End Try
        Next
    End Sub

    Private Sub RunUpdateCheck()
        On Error Resume Next
        If UpdateRunning = True Then Exit Sub
        If ThreatPanel.Visible = True Then Exit Sub
        UpdateRunning = True
        If WindowState = FormWindowState.Minimized Then
            NotifierMain.BalloonTipIcon = ToolTipIcon.Info
            NotifierMain.BalloonTipTitle = "MelleDor Security"
            NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "Checking For Updates...", "")
            NotifierMain.ShowBalloonTip(1000)
        End If

        Dim ClientAgentThread As New System.Threading.Thread(AddressOf GetUpdatesThread)
        ClientAgentThread.Start()
        While ClientAgentThread.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(3)
        End While

        StopUpdate()
        UpdateRunning = False

    End Sub

    Sub MoveLangFile(ByVal DownloadedFile As String)

        Try
            If File.Exists(InstallDirIS & "es\old.dll") = True Then
                File.Delete(InstallDirIS & "es\old.dll")
            End If
        Catch : End Try

        Try
            If File.Exists(InstallDirIS & "es\Melledor Security.resources.dll") = True Then
                Rename(InstallDirIS & "es\Melledor Security.resources.dll", InstallDirIS & "es\old.dll")
            End If
        Catch : End Try

        Try
            File.Move(InstallDirIS & "Updates\es.dll", InstallDirIS & "es\Melledor Security.resources.dll")
        Catch : End Try

        Try
            File.Move(InstallDirIS & "es.dll", InstallDirIS & "es\Melledor Security.resources.dll")
        Catch ex As Exception
        End Try

    End Sub

    Private Sub GetUpdatesThread()
        ShowUpdate()
        Try
            CleanupUpdates()
        Catch : End Try
        Try
            SetupLangFolders()
        Catch ex As Exception
        End Try
        Dim TheTime As Integer
        Dim VerFile As StreamReader = Nothing
        Dim FilesFile2 As StreamReader = Nothing
        Dim ServiceController As System.ServiceProcess.ServiceController = Nothing

        Try
            If QuickConnectionCheck() = False Then
                CheckingCaption.Text = ""
                HideAllPanels(StatusPanel)
                StopUpdate()
                Exit Sub
            End If

            If Directory.Exists(InstallDirIS & "Updates") = False Then MkDir(InstallDirIS & "Updates")
            Dim DidDownload As Boolean = DownloadChunks(HomeUpdatesLocation & "/ver.dat", UpdateStatus, InstallDirIS & "Updates\ver.dat")

            If DidDownload = False Then
                Exit Try
            Else
                UpdateStatus.Value = 0
            End If

            VerFile = New StreamReader(InstallDirIS & "Updates\ver.dat")
            Dim VerOnline() As String = Split(VerFile.ReadLine, ".")
            Dim VERInstalled() As String = Split(Application.ProductVersion, ".")

            If Val(VERInstalled(0)) <> Val(VerOnline(0)) OrElse Val(VERInstalled(1)) <> Val(VerOnline(1)) OrElse Val(VERInstalled(2)) <> Val(VerOnline(2)) OrElse Val(VERInstalled(3)) <> Val(VerOnline(3)) Then
                If WindowState = FormWindowState.Minimized Then
                    NotifierMain.BalloonTipIcon = ToolTipIcon.Info
                    NotifierMain.BalloonTipTitle = "MelleDor Security"
                    NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "Downloading Updates...", "")
                    Invoke(New MethodInvoker(Sub() NotifierMain.ShowBalloonTip(1000)))
                End If

                Try
                    ChannelServices.UnregisterChannel(channel)
                Catch
                End Try


                ServiceController = New ServiceController
                Try
                    ServiceController = New ServiceController("MelleDor Personal Edition")
                    If ServiceController.Status = ServiceControllerStatus.Running Then ServiceController.Stop()
                Catch : End Try

                MelleDorON()

                While (TheTime < 400)
                    TheTime += 5
                    System.Threading.Thread.Sleep(5)
                    Application.DoEvents()
                End While

                MelleDorON()


                Try

                    Dim ProcessList As Process() = System.Diagnostics.Process.GetProcesses()
                    Dim TheProc As Process
                    Try
                        For Each TheProc In ProcessList
                            Try
                                If LCase(Path.GetFileName(TheProc.MainModule.FileName)) = "bp.exe" Then TheProc.Kill()
                            Catch : End Try
                        Next
                    Catch : End Try

                Catch
                End Try

                Dim Version As String = Nothing


                If DownloadChunks(HomeUpdatesLocation & "/files.dat", UpdateStatus, InstallDirIS & "Updates\files.dat") = True Then

                    UpdateStatus.Value = 0
                    Dim FilesFile As New StreamReader(InstallDirIS & "Updates\files.dat")
                    Dim FileOneUpdate As String = FilesFile.ReadLine
                    Dim TotalFilesNeededToDownload As Integer = 0

                    Do Until FileOneUpdate = Nothing
                        TotalFilesNeededToDownload += 1
                        FileOneUpdate = FilesFile.ReadLine
                    Loop

                    FilesFile.Close()

                    Try
                        If File.Exists(InstallDirIS & "es\old.dll") = True Then
                            File.Delete(InstallDirIS & "es\old.dll")
                        End If
                    Catch : End Try

                    FilesFile2 = New StreamReader(InstallDirIS & "Updates\files.dat")
                    Dim UpdateFile As String = FilesFile2.ReadLine
                    Dim CurrentFileDownloading As Integer = 1

                    Do Until UpdateFile = Nothing
                        CheckingCaption.Text = LanguageConversionForImagePaths("System.String", "Downloading", "") & " " & CurrentFileDownloading & " - " & TotalFilesNeededToDownload & " " & LanguageConversionForImagePaths("System.String", "updates", "")

                        If Not IsWithinUpdatesFolder(UpdateFile) Then
                            WriteLog("Skipping update entry " & UpdateFile)
                        Else
                        Try
                            Dim DidDownloadFile As Boolean = DownloadChunks(HomeUpdatesLocation & "/" & LCase(UpdateFile), UpdateStatus, InstallDirIS & "Updates\" & UpdateFile)
                            If DidDownloadFile = False Then
                                GoTo UpdateFinished
                            End If
                        Catch
                            GoTo UpdateFinished
                        End Try

                        UpdateStatus.Value = 0

                        If UpdateFile <> "bp.exe" Then
                            If UpdateFile = "es.dll" Then
                                MoveLangFile("es.dll")
                            End If
                            Try
                                Rename(InstallDirIS & UpdateFile, InstallDirIS & UpdateFile & "_1")
                            Catch : End Try
                            Try
                                FileCopy(InstallDirIS & "Updates\" & UpdateFile, InstallDirIS & UpdateFile)
                            Catch : End Try
                        Else
                            Try

                                Dim ServiceController2 = New ServiceController("MelleDor Personal Edition")
                                If ServiceController2.Status = ServiceControllerStatus.Running Then
                                    Rename(InstallDirIS & "bp.exe", InstallDirIS & "bpold.exe")
                                    FileCopy(InstallDirIS & "Updates\bp.exe", InstallDirIS & "bp.exe")
                                Else
                                    FileCopy(InstallDirIS & "Updates\" & UpdateFile, InstallDirIS & "bp.exe")
                                End If

                                ServiceController2.Dispose()
                            Catch : End Try
                        End If
                        End If

                        CurrentFileDownloading += 1
                        UpdateFile = FilesFile2.ReadLine
                        If CancelUpdatesNow = True Then
                            CheckingCaption.Text = LanguageConversionForImagePaths("System.String", "Canceled", "")
                            StopUpdate()
                            Exit Sub
                        End If
                    Loop

                    FilesFile2.Close()

                    UpdateStatus.Value = 0

                    Try
                        ServiceController.Start()

                    Catch
                    End Try
                    VerFile.Close()
                    WindowState = FormWindowState.Minimized

                    Try
                        If ServiceController.Status = ServiceControllerStatus.Running Then
                            Threading.Thread.Sleep(1000)
                            Application.DoEvents()

                            If ServiceController.Status = ServiceControllerStatus.Running Then
                                Threading.Thread.Sleep(3000)
                                Application.DoEvents()

                                If ServiceController.Status = ServiceControllerStatus.Running Then
                                    If ServiceController.Status = ServiceControllerStatus.Running Then
                                        Threading.Thread.Sleep(6000)
                                        Application.DoEvents()
                                    End If
                                End If
                            End If
                        End If
                    Catch : End Try
                    StopUpdate()

                    ' The tray icons are disposed and the window closed on the UI thread, not on
                    ' this one: under Mono disposing them here hangs both threads.
                    Invoke(New MethodInvoker(Sub()
                    NotifierMain.Dispose()
                    NotifierEnabled.Dispose()
                    NotifierDisabled.Dispose()

                    Shell(Path.GetFullPath(InstallDirIS & "melledor.exe"), AppWinStyle.MinimizedFocus)
                    Me.Close()
                    End
                                             End Sub))
                Else
                    Exit Try
                End If
            Else

                CheckingCaption.Text = LanguageConversionForImagePaths("System.String", "No updates available", "")

                If WindowState = FormWindowState.Minimized Then
                    NotifierMain.BalloonTipIcon = ToolTipIcon.Info
                    NotifierMain.BalloonTipTitle = "MelleDor " & Application.ProductVersion
                    NotifierMain.BalloonTipText = LanguageConversionForImagePaths("System.String", "MelleDor is up to date", "")
                    Invoke(New MethodInvoker(Sub() NotifierMain.ShowBalloonTip(1000)))
                End If

            End If

            VerFile.Close()

UpdateFinished:
        Catch ex As Exception
            CheckingCaption.Text = ""
        Finally
            If FilesFile2 IsNot Nothing Then FilesFile2.Close()
            If VerFile IsNot Nothing Then VerFile.Close()
            If ServiceController IsNot Nothing Then
                Try
                    ServiceController.Start()
                Catch : End Try
                Try
                    ChannelServices.RegisterChannel(channel, False)
                Catch : End Try
            End If
        End Try
        StopUpdate()
    End Sub

    Private Function IsWithinUpdatesFolder(ByVal UpdateFile As String) As Boolean
        Try
            If String.IsNullOrEmpty(UpdateFile) Then Return False
            Dim BaseDir As String = Path.GetFullPath(InstallDirIS & "Updates")
            If Not BaseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then BaseDir &= Path.DirectorySeparatorChar
            Dim Target As String = Path.GetFullPath(InstallDirIS & "Updates\" & UpdateFile)
            Return Target.StartsWith(BaseDir, StringComparison.OrdinalIgnoreCase) AndAlso Target.Length > BaseDir.Length
        Catch
            Return False
        End Try
    End Function

    Private Sub MainAdvancedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainHistoryButton.Click
        On Error Resume Next
        If ScanIsRunning Then Exit Sub
        If AdvancedPanel.Visible = True Then Exit Sub
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Down")

        HideAllPanels(AdvancedPanel)
        DetectedButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DetectedButton", "Down")
        QuarButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "QuarButton", "Normal")
        WhitelistButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "WhitelistButton", "Normal")
        HistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "HistoryButton", "Normal")
        WhitelistGrid.SendToBack()
        BuildQuarantinedEvents()
        BuildEvents()
        BuildDetectedEvents()
        QuarantinedGrid.Visible = False

        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
    End Sub

    Private Sub MainSupportPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSupportButton.Click

        On Error Resume Next
        If ScanIsRunning Then Exit Sub
        If SupportPanel.Visible = True Then Exit Sub
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Down")
        DetectedGrid.Clear()
        QuarantinedGrid.Clear()
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        HideAllPanels(SupportPanel)

    End Sub

#End Region

End Class
