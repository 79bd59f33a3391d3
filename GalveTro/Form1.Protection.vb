Imports System.IO
Imports System.Threading
Imports System.Text
Imports IPC.Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Function UploadFileExProgress(ByVal FileToUpload As String, ByVal url As String, ByVal fileFormName As String, ByVal FileNameOnServer As String, ByVal CompressFile As Boolean) As String
        Dim bytesSend As Integer
        If CompressFile = True Then
            'If the user wants us to zip the file up to save bandwidth, do that first.
            Dim TheZip As New ZipUtil
            TheZip.CompressFile(FileToUpload, FileToUpload & "temp")
            Kill(FileToUpload)
            Rename(FileToUpload & "temp", FileToUpload)
        End If

        Dim FileBeingSend As FileStream = Nothing
        Try
            Dim UploadUri As New Uri(url & "?filename=" & FileNameOnServer)
            Dim boundary As String = "----------" & DateTime.Now.Ticks.ToString("x")
            Dim webRequest As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(UploadUri), System.Net.HttpWebRequest)
            webRequest.ContentType = "multipart/form-data; boundary=" & boundary
            webRequest.Method = "POST"
            webRequest.KeepAlive = False
            webRequest.Timeout = 60 * 60 * 1000
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("--")
            sb.Append(boundary)
            sb.Append(vbCrLf)
            sb.Append("Content-Disposition: form-data; name=""")
            sb.Append(fileFormName)
            sb.Append("""; filename=""")
            sb.Append(Path.GetFileName(FileToUpload))
            sb.Append("""")
            sb.Append(vbCrLf)
            sb.Append("Content-Type: ")
            sb.Append("application/octet-stream")
            sb.Append(vbCrLf)
            sb.Append(vbCrLf)
            Dim matterDataHeader As String
            matterDataHeader = sb.ToString()
            Dim Buff As Byte()
            Dim BytesRead As Integer

            Dim matterDataBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(matterDataHeader)
            Dim EndBoundary As Byte() = System.Text.Encoding.ASCII.GetBytes(vbCrLf & "--" & boundary & vbCrLf)

            FileBeingSend = New FileStream(FileToUpload, FileMode.Open, FileAccess.Read)

            Dim TotalLength As Long = matterDataBuffer.Length + FileBeingSend.Length + EndBoundary.Length

            webRequest.ContentLength = TotalLength
            Dim strm As System.IO.Stream = webRequest.GetRequestStream()
            strm.Write(matterDataBuffer, 0, matterDataBuffer.Length)
            Const bufferSize As Integer = 4096
            Buff = New Byte(CUInt(Math.Min(bufferSize, CInt(FileBeingSend.Length))) - 1) {}
            BytesRead = 0
            'read chunk of FileStream into Buff. 
            'assign the number of bytest read to BytsRead
            BytesRead = FileBeingSend.Read(Buff, 0, Buff.Length)
            ThePBMax = CInt(TotalLength)
            While BytesRead > 0

                If StopScan = True Then Exit While
                Do While PauseScan = True
                    Application.DoEvents()
                    Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                Loop
                bytesSend += BytesRead
                'now write the data from Buff 
                'write it from Buff to the RequestStream.
                'keep looping until all data is written.
                strm.Write(Buff, 0, BytesRead)
                'read each chunk of data 
                'read it from FileStream to Buff 
                'how many bytes read is assigned to BytesRead
                'size of Buff 
                BytesRead = FileBeingSend.Read(Buff, 0, Buff.Length)
                'loops back and keeps reading & writing until all data is read & writen
                'at end of file BytesRead is zero and while loop ends.
                If ThePBValue + BytesRead <= ThePBMax Then
                    ThePBValue = ThePBValue + BytesRead
                Else
                    ThePBValue = ThePBMax
                End If
            End While
            'now add the end boundary 
            'to terminate the web form transmission 

            strm.Write(EndBoundary, 0, EndBoundary.Length)
            strm.Close()

            Dim webResponse As System.Net.WebResponse = webRequest.GetResponse()
            Dim respStream As System.IO.Stream = webResponse.GetResponseStream
            Dim respReader As System.IO.StreamReader = New System.IO.StreamReader(respStream)
            respReader.Close()
            FileBeingSend.Close()
            webResponse.Close()
            ThePBValue = ThePBMax

            Return True
        Catch
            If FileBeingSend IsNot Nothing Then FileBeingSend.Close()
            Return False
        End Try

    End Function

    Public Sub CheckSingleFile()

        Control.CheckForIllegalCrossThreadCalls = False
        ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")


        If CloudSwitchLabel.Text = "Off" Then
            'To avoid any problems, if the system is off, exit right away
            ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
            Exit Sub
        End If 'Outter

        Try 'TryStartHere
            CheckInternet()
        Catch 'TryStartHere
            'No Internet
        End Try 'TryStartHere
        Dim ThisFile, ThisHash
        Try
            Dim Params() As String = Split(System.Threading.Thread.CurrentThread.Name, "!*!")
            ThisHash = Params(0)
            ThisFile = Params(1)
            If ThisHash = "" Then
                ThisHash = MD5_ver2.MD5File2(ThisFile)
            End If
        Catch

        End Try

        If CheckForConnectivity = False Then
            WriteLog(ThisFile & " Is Unknown")
            ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")

        End If
        Dim ReceiveData As New System.Net.Sockets.TcpClient, SendData As New System.Net.Sockets.TcpClient
        Dim StreamSend
        Dim StreamRead
        Dim ReceivedCommand
        Dim theNewFile As String
        Dim OutPutCmd
        Dim ReadThis
        Dim ThisThreat
        Dim theServer As String = GetRandomServer()
        Dim theRunID As String = Now.Millisecond

        If Not SendData.Connected Then
            Try
                SendData.Connect(theServer, "7600")
            Catch
                If theServer <> "primary-node.example" Then
                    Try
                        If ScanUsing.Contains(theServer) Then ScanUsing.Remove(theServer)
                    Catch
                    End Try
                End If
            End Try
        End If
        If SendData.Connected Then
            Try
                StreamSend = New StreamWriter(SendData.GetStream)
                StreamSend.WriteLine("HybridScan=" & ThisHash)
                StreamSend.Flush()
            Catch
                Try
                    SendData.Close()
                    SendData = New System.Net.Sockets.TcpClient
                    If Not SendData.Connected Then SendData.Connect(theServer, "7600")

                    StreamSend = New StreamWriter(SendData.GetStream)
                    StreamSend.WriteLine("HybridScan=" & ThisHash)
                    StreamSend.Flush()
                Catch
                    GoTo ExitScan
                End Try
            End Try


            While 1
                If CancelFileCheck = True Then
                    ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
                    Exit While
                End If
                Thread.Sleep(3)
                Application.DoEvents()
                If SendData.Available <> "0" Then
                    StreamRead = New StreamReader(SendData.GetStream)
                    ReceivedCommand = StreamRead.ReadLine

                    If ReceivedCommand = "SendFile" Then
                        Try
                            theNewFile = GetRandomNumber() & theRunID

                            If UploadFileExProgress(ThisFile, "http://" & theServer & ":7601/newuppoint.aspx", "file", theNewFile & Path.GetExtension(ThisFile), False) = False Then Exit While
                        Catch
                            Exit While
                        End Try
                        Try
                            ReceiveData.Connect(theServer, "7600")

                            OutPutCmd = New StreamWriter(ReceiveData.GetStream)
                            OutPutCmd.WriteLine("SingleFileScanOnHand=" & theNewFile & Path.GetExtension(ThisFile) & "!^!" & ThisHash)
                            OutPutCmd.Flush()

                        Catch
                            GoTo ExitScan
                        End Try


                        While 1
                            If CancelFileCheck = True Then
                                ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
                                GoTo ExitScan
                            End If
                            Thread.Sleep(3)
                            Application.DoEvents()
                            If ReceiveData.Available <> "0" Then
                                ReadThis = New StreamReader(ReceiveData.GetStream)
                                ThisThreat = ReadThis.ReadLine
                                ThreatResult = ThisThreat

                                GoTo ExitScan
                            End If ' If ReceiveData.Available <> "0" Then
                        End While ' While 1
                    Else
                        ThreatResult = ReceivedCommand
                        Exit While
                    End If 'If readcmd = "SendFile" Then'
                Else
                    If CancelFileCheck = True Then
                        ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
                        Exit While
                    End If
                End If ' If SendData.Available <> "0" Then
            End While

        End If 'if Senddata.connected
ExitScan:
        SendData.Close()
        ReceiveData.Close()
        ThisHash = Nothing
        ReceiveData = Nothing
        SendData = Nothing
        theNewFile = Nothing
        theServer = Nothing
        StreamSend = Nothing
        OutPutCmd = Nothing
        StreamRead = Nothing
        ReadThis = Nothing
        ReceivedCommand = Nothing
        ThisThreat = Nothing
    End Sub

    Public Sub JustCheckingFile()

        Control.CheckForIllegalCrossThreadCalls = False
        ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")

        If CloudSwitchLabel.Text = "Off" Then
            ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
            Exit Sub
        End If 'Outter

        Try 'TryStartHere
            CheckInternet()
        Catch 'TryStartHere
            'No Internet
        End Try 'TryStartHere
        Dim ThisFile, ThisHash
        Try
            Dim Params() As String = Split(System.Threading.Thread.CurrentThread.Name, "!*!")
            ThisHash = Params(0)
            ThisFile = Params(1)
            If ThisHash = "" Then
                ThisHash = MD5_ver2.MD5File2(ThisFile)
            End If
        Catch

        End Try

        If CheckForConnectivity = False Then
            WriteLog(ThisFile & " Is Unknown")
            ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
        End If
        Dim ReceiveData As New System.Net.Sockets.TcpClient, SendData As New System.Net.Sockets.TcpClient

        Dim StreamSend
        Dim StreamRead
        Dim ReceivedCommand
        Dim theNewFile As String
        Dim OutPutCmd
        Dim ReadThis
        Dim ThisThreat

        Dim theServer As String = GetRandomServer()
        Dim theRunID As String = Now.Millisecond
        If Not SendData.Connected Then
            Try
                SendData.Connect(theServer, "7600")
            Catch
                If theServer <> "primary-node.example" Then
                    Try
                        If ScanUsing.Contains(theServer) Then ScanUsing.Remove(theServer)
                    Catch
                    End Try
                End If
            End Try
        End If
        If SendData.Connected = True Then
            Try
                StreamSend = New StreamWriter(SendData.GetStream)
                StreamSend.WriteLine("SingleFileScan=" & ThisHash)
                StreamSend.Flush()
            Catch
                Try
                    SendData = New System.Net.Sockets.TcpClient
                    If Not SendData.Connected Then SendData.Connect(theServer, "7600")


                    StreamSend = New StreamWriter(SendData.GetStream)
                    StreamSend.WriteLine("SingleFileScan=" & ThisHash)
                    StreamSend.Flush()
                Catch

                End Try
            End Try
            While (1)
                If CancelFileCheck = True Then
                    ThreatResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
                    Exit While
                End If
                Application.DoEvents()
                Thread.Sleep(3)
                If SendData.Available <> "0" Then

                    StreamRead = New StreamReader(SendData.GetStream)
                    ReceivedCommand = StreamRead.ReadLine

                    If ReceivedCommand = "SendFile" Then
                        ThreatResult = "0"
                        Exit While
                    Else
                        ThreatResult = ReceivedCommand
                        Exit While
                    End If

                End If
            End While
        End If 'if Senddata.connected
        SendData.Close()
        ReceiveData.Close()
        ThisHash = Nothing
        ReceiveData = Nothing
        SendData = Nothing
        theNewFile = Nothing
        theServer = Nothing
        StreamSend = Nothing
        OutPutCmd = Nothing
        StreamRead = Nothing
        ReadThis = Nothing
        ReceivedCommand = Nothing
        ThisThreat = Nothing

    End Sub

    Private Sub AutoEnableTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoEnableTimer.Tick
        On Error Resume Next
        AutoEnableTimer.Enabled = False
        EnableProtection()
    End Sub

    Public Function EnableProtection()
        On Error Resume Next
        InSwitchTransistion = True
        MiddleManSend.SetText(TheIPCName & "|ModeChange=Lockdown")
        Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Disable Protection", "")
        NotifierMain.Icon = NotifierEnabled.Icon
        MelleDorON()
        SetupGrid(11, 1) = True
        SaveAllSettings()
        Dim ThisService As New ServiceProcess.ServiceController("MelleDor Personal Edition")
        Dim iCounter As Integer = 0

        Dim LoopCounter
        If ThisService.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
            ThisService.Start()
            Do While iCounter < 100
                ThisService.Refresh()
                iCounter += 1
                Thread.Sleep(1)
                Application.DoEvents()

                If ThisService.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    For LoopCounter = 0 To 100
                        Thread.Sleep(30)
                        Application.DoEvents()
                    Next
                    Exit Do
                End If
            Loop
        End If
        ThisService.Dispose()
        Thread.Sleep(250)

        MiddleManSend.SetText(TheIPCName & "|En")
        Thread.Sleep(250)
        MiddleManSend.SetText(TheIPCName & "|ModeChange=Lockdown")
        If File.Exists(InstallDirIS & "bphp.exe") = True Then Shell(InstallDirIS & "bphp.exe", AppWinStyle.Hide)
        SetupIPCServer()
        MelleDorON()
        InSwitchTransistion = False
    End Function

    Public Sub DisableProtection()
        On Error Resume Next
        InSwitchTransistion = True
        SetupGrid(11, 1) = False
        SaveAllSettings()
        Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Enable Protection", "")
        MiddleManSend.SetText(TheIPCName & "|Dis")
        NotifierMain.Icon = My.Resources.Disabled
        InSwitchTransistion = False
    End Sub

    Private Sub Disable_Enable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Disable_Enable.Click
        On Error Resume Next
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        On Error Resume Next

        If IsPasswordEnabled() = True Then
            EnterPassword.Show()
            Do While EnterPassword.Visible = True
                Application.DoEvents()
                Thread.Sleep(1)
                Application.DoEvents()
            Loop
            If PasswordVerified = False Then Exit Sub
            PasswordVerified = False
        End If


        Dim IniSet As New IniFile(InstallDirIS & "Settings.ini")
        If IniSet.GetString("IsFirstRun", "FirstRun", "1") = "1" Then NowProtected.Show()
        If Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Enable Protection", "") Then
            EnableProtection()
        Else
            DisableProtection()

            NotifierMain.ShowBalloonTip(1000, "Protection Disabled", "MelleDor Security has been disabled", ToolTipIcon.Warning)
        End If

    End Sub

    Private Sub MainStatusButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainStatusButton.MouseEnter
        On Error Resume Next
        If StatusPanel.Visible = False Then MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Over")
    End Sub

    Private Sub MainStatusButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainStatusButton.MouseLeave
        On Error Resume Next
        If StatusPanel.Visible = True Then Exit Sub
        MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Normal")
    End Sub

    Private Sub MainScanButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainScanButton.MouseEnter
        On Error Resume Next
        If ScanIsRunning = True Then Exit Sub
        If SelectScanPanel.Visible = False Then MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Over")
    End Sub

    Private Sub MainScanButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainScanButton.MouseLeave
        On Error Resume Next
        If ScanIsRunning = True Then Exit Sub
        If SelectScanPanel.Visible = True Then Exit Sub
        MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
    End Sub

    Private Sub MainSettingsButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSettingsButton.MouseEnter
        On Error Resume Next
        If SettingsPanel.Visible = False Then MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Over")
    End Sub

    Private Sub MainSettingsButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSettingsButton.MouseLeave
        On Error Resume Next
        If SettingsPanel.Visible = True Then Exit Sub
        MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
    End Sub

    Private Sub MainUpdateButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainUpdateButton.MouseEnter
        On Error Resume Next
        If UpdatesPanel.Visible = False Then MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Over")
    End Sub

    Private Sub MainUpdateButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainUpdateButton.MouseLeave
        On Error Resume Next
        If UpdatesPanel.Visible = True Then Exit Sub
        MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
    End Sub

    Private Sub MainHistoryButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainHistoryButton.MouseEnter
        On Error Resume Next
        If AdvancedPanel.Visible = False Then MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Over")
    End Sub

    Private Sub MainHistoryButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainHistoryButton.MouseLeave
        On Error Resume Next
        If AdvancedPanel.Visible = True Then Exit Sub
        MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
    End Sub

    Private Sub MainSupportPanel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSupportButton.MouseEnter
        On Error Resume Next
        If SupportPanel.Visible = False Then MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Over")
    End Sub

    Private Sub MainSupportPanel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSupportButton.MouseLeave
        On Error Resume Next
        If SupportPanel.Visible = True Then Exit Sub
        MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        On Error Resume Next
        If ScanIsRunning = True Then Exit Sub
        MainUpdateButton_Click(Me, Nothing)
    End Sub

    Private Sub QuickScanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickScanToolStripMenuItem.Click
        On Error Resume Next
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        If ScanIsRunning = True Then Exit Sub
        QuickScanButton_Click(Me, Nothing)
        NotifierMain.Text = "MelleDor Security 2010"
    End Sub

    Private Sub FullScanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullScanToolStripMenuItem.Click
        On Error Resume Next
        If ScanIsRunning = True Then Exit Sub
        If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then Exit Sub
        CompleteScanButton_Click(Me, Nothing)
        NotifierMain.Text = "MelleDor Security 2010"

    End Sub

End Class
