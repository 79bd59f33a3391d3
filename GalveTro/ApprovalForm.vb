Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Threading

Public Class ApprovalForm
    Public Shared CheckForConnectivity As Boolean = False
    Public InstallResult As String
    Public VarInTick As Boolean
    Public AlreadyAddedCol As New Collection
    Public Shared InTick As Boolean
    Public Shared InLookup As Boolean = False

    Private Sub ApprovalForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next

        Me.Location = New System.Drawing.Point(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 302, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 245)
        Me.BackColor = Color.FromArgb(50, 4, 4)
        Me.TransparencyKey = Color.FromArgb(50, 4, 4)

        If Form1.SetupGrid(16, 1) = "True" Then
            BuildApprovalGrid()
            Me.Show()
            Me.TopMost = True
            Me.Opacity = 1
        Else
            BuildApprovalGrid()
            Me.Opacity = 0
        End If


        Dim resApp As New System.ComponentModel.ComponentResourceManager(GetType(ApprovalForm))
        For Each ctl As Control In Me.Controls

            resApp.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(Form1.Language))

            Application.DoEvents()
        Next

        AlreadyAddedCol.Clear()
        AddItems.Enabled = True

    End Sub

    Private Sub ApprovalForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Hide()

        Form1.AskInstallerCollection.Clear()
        MiddleMan.AskInstallVar = False
        MiddleMan.AskInstallDescription = ""
        MiddleMan.AskInstallCompany = ""
        MiddleMan.AskInstallCommand = ""
        MiddleMan.AskInstallCertified = ""
        MiddleMan.AskLastInstallerPath = ""
        MiddleMan.AskInstallerMD5 = ""

        Me.AddItems.Enabled = False
        Me.ParentDied.Enabled = False

        Form1.ModeIn = "Lockdown"

        Try
            Form1.MiddleManSend.SetText(Form1.TheIPCName + "|ModeChange=Lockdown")
        Catch
        End Try

        Form1.ProtectionText.Text = CStr(Form1.LanguageConversionForImagePaths("System.String", "SECURE", ""))
        Form1.ProtectionText.Refresh()

        Form1.ProtectionStatusImage.BackgroundImage = My.Resources.checkSmall
        Form1.ProtectionStatusImage.Refresh()

        Dim TheIPCIniFile As New IniFile(Form1.InstallDirIS + "Settings.ini")
        TheIPCIniFile.WriteString("LastMode", "ModeIs", "Lockdown")

    End Sub

    Private Sub CloseInstallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click

        Me.Close()
        Me.Dispose()

    End Sub

    Public Sub BuildApprovalGrid()

        On Error Resume Next

        With Me.ApprovalGrid
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 7
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Rows(0).Height = 20

            .Item(0, 1) = Form1.LanguageConversionForImagePaths("System.String", "File", "")
            .Item(0, 4) = Form1.LanguageConversionForImagePaths("System.String", "Rating", "")

            .Cols(0).Width = "0"
            .Cols(1).Width = "195"
            .Cols(2).Width = "0"
            .Cols(3).Width = "0"
            .Cols(4).Width = "101"
            .Cols(5).Width = "0"


            .ScrollBars = ScrollBars.None

            .Styles.NewRow.Trimming = StringTrimming.EllipsisCharacter
            .Styles.Normal.Trimming = StringTrimming.EllipsisCharacter

            Dim TextSty As C1.Win.C1FlexGrid.CellStyle

            TextSty = Me.ApprovalGrid.Styles.Add("Threat")
            TextSty = Me.ApprovalGrid.Styles.Add("Threat")
            TextSty.DataType = System.Type.GetType("System.String")
            TextSty.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter

            TextSty.Font = New System.Drawing.Font("Arial", 9, Drawing.FontStyle.Strikeout)

        End With

    End Sub

    Private Sub AddItems_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddItems.Tick

        On Error Resume Next

        AddItems.Enabled = False

        If VarInTick Then Exit Sub

        VarInTick = True
        Dim IsNewInstaller As Boolean = False
        'If the file list is not empty then take the first group to be added, remove them from the list and add them to the grid on screen
        If Form1.AskInstallerCollection.Count > 0 Then
            Me.ParentDied.Enabled = True
            Dim arrInstallerParts() As String = Split(CStr(Form1.AskInstallerCollection.Item(1)), "!*!")

            If AlreadyAddedCol.Contains(CStr(Form1.AskInstallerCollection.Item(1))) Then
                IsNewInstaller = False
            Else
                AlreadyAddedCol.Add(Form1.AskInstallerCollection.Item(1), CStr(Form1.AskInstallerCollection.Item(1)))
                IsNewInstaller = True
            End If

            Form1.AskInstallerCollection.Remove(1)
            Dim TheInstaller As String = arrInstallerParts(0)
            Dim InstallerMD5 As String = arrInstallerParts(1)
            Dim info As New IO.FileInfo(TheInstaller)
            Dim TheSize As Integer = info.Length

            Form1.TheCertResult = "NotFound"

            Dim CertificateThread As Thread = New Thread(AddressOf LookupCert.LookupCertSub)
            CertificateThread.Name = TheInstaller
            CertificateThread.Start()
            Dim ThreadTimeout As Integer = 0
            Do While CertificateThread.IsAlive = True
                ThreadTimeout = ThreadTimeout + 1
                If ThreadTimeout > 1000 Then
                    ' The lookup is stopped, so that its late answer cannot become the next installer's.
                    CertificateThread.Abort()
                    Form1.ThreatResult = "NotFound"
                    ThreadTimeout = 0
                    Exit Do
                End If
                Application.DoEvents()
                Thread.Sleep(5)
            Loop

            If Form1.TheCertResult <> "Good" Then
                If TheSize < 3242880 Then
                    Dim LookupThread As Thread = New Thread(AddressOf LookupInstallItem)
                    LookupThread.Name = InstallerMD5 + "!*!" + TheInstaller
                    LookupThread.Start()
                    Do While LookupThread.IsAlive = True
                        Application.DoEvents()
                        Thread.Sleep(3)
                    Loop
                Else
                    Dim ValueOnlyThread As Thread = New Thread(AddressOf CheckItemOnly)
                    ValueOnlyThread.Name = InstallerMD5 + "!*!" + TheInstaller
                    ValueOnlyThread.Start()
                    Do While ValueOnlyThread.IsAlive = True
                        Application.DoEvents()
                        Thread.Sleep(3)
                    Loop
                End If
            Else
                InstallResult = "700"
            End If

            If IsNewInstaller = True Then
                Me.ApprovalGrid.AddItem(Chr(9) + IO.Path.GetFileName(LCase(TheInstaller)))
            End If

            If (InstallResult = "1") Or (InstallResult = "2") Or (InstallResult = "3") Or (InstallResult = "4") Or (InstallResult = "5") Or (InstallResult = "6") Or (InstallResult = "7") Or (InstallResult = "8") Then
                Form1.MiddleManSend.SetText(Form1.TheIPCName + "|BlacklistItem=" + MD5_ver2.MD5File2(TheInstaller) + "|" + IO.Path.GetFileName(TheInstaller))
            End If

            If InstallResult = Form1.LanguageConversionForImagePaths("System.String", "Unknown", "") Then
                Me.ApprovalGrid.Item(Me.ApprovalGrid.Rows.Count - 1, 4) = Form1.LanguageConversionForImagePaths("System.String", "Unknown", "")
            End If

            If InstallResult = "0" Then
                Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.safe)
                AddToWhitelistGrid.WriteToWhitelistGrid(IO.Path.GetFileName(TheInstaller), TheInstaller, InstallerMD5, True, CStr(Form1.LanguageConversionForImagePaths("System.String", "Allow", "")))
                Dim objStreamWriter As StreamWriter = New StreamWriter(Form1.InstallDirIS + "bp_a.dat", True)
                objStreamWriter.WriteLine(InstallerMD5)
                objStreamWriter.Close()
                Form1.MiddleManSend.SetText(Form1.TheIPCName + "|ReloadW")
                Form1.MiddleManSend.SetText(Form1.TheIPCName + "|ReloadB")
            End If

            If InstallResult = "700" Then
                Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.safe)
                AddToWhitelistGrid.WriteToWhitelistGrid(IO.Path.GetFileName(TheInstaller), TheInstaller, InstallerMD5, True, CStr(Form1.LanguageConversionForImagePaths("System.String", "Allow", "")))
                Dim objStreamWriter As StreamWriter = New StreamWriter(Form1.InstallDirIS + "bp_a.dat", True)
                objStreamWriter.WriteLine(InstallerMD5)
                objStreamWriter.Close()
                Form1.MiddleManSend.SetText(Form1.TheIPCName + "|ReloadW")
                Form1.MiddleManSend.SetText(Form1.TheIPCName + "|ReloadB")
            End If


            If InstallResult = "1" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.low_1_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If

                Dim MoveGuid As String = CStr(GetRandomNumber())

                KillThisProcess(TheInstaller)
                SetAttr(TheInstaller, vbNormal)

                If IsRunningStill(TheInstaller) Then
                    Dim lpNewFileName As String = Form1.InstallDirIS + "Quarantine\" + MoveGuid + "_" + System.IO.Path.GetFileName(System.String.Concat(Microsoft.VisualBasic.Mid(TheInstaller, 1, Len(TheInstaller) - 3), "qar"))
                    MoveFileEx(TheInstaller, lpNewFileName, MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                Else

                    System.IO.File.Move(TheInstaller, Form1.InstallDirIS + "Quarantine\" + MoveGuid + "_" + System.IO.Path.GetFileName(System.String.Concat(Microsoft.VisualBasic.Mid(TheInstaller, 1, Len(TheInstaller) - 3), "qar")))

                    If Dir(TheInstaller, vbNormal) <> "" Then
                        Dim lpNewFileName As String = Form1.InstallDirIS + "Quarantine\" + MoveGuid + "_" + System.IO.Path.GetFileName(System.String.Concat(Microsoft.VisualBasic.Mid(TheInstaller, 1, Len(TheInstaller) - 3), "qar"))
                        MoveFileEx(TheInstaller, lpNewFileName, MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                    End If
                End If

                Form1.WriteDetected("Suspicious", "Quarantine", IO.Path.GetFileName(TheInstaller), TheInstaller, InstallResult, True)

                Form1.QuarantinedGrid.AddItem("Quarantined" + CStr(Chr(9)) + TheInstaller + CStr(Chr(9)) + InstallResult + CStr(Chr(9)) + MoveGuid + "!*!" + Microsoft.VisualBasic.Replace(IO.Path.GetExtension(TheInstaller), ".", Nothing))

                Form1.QuarantinedGrid.SaveGrid(Form1.InstallDirIS + "Quar.dat", C1.Win.C1FlexGrid.FileFormatEnum.Excel, 0)

            End If
            If InstallResult = "2" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.low_2_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If
            If InstallResult = "3" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.med_3_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If
            If InstallResult = "4" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.med_4_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If
            If InstallResult = "5" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.high_5_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If
            If InstallResult = "6" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.high_6_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If
            If InstallResult = "7" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.severe_7_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If
            If InstallResult = "8" Then
                If IsNewInstaller = True Then
                    Me.ApprovalGrid.SetCellImage(Me.ApprovalGrid.Rows.Count - 1, 4, My.Resources.severe_7_)

                    Me.ApprovalGrid.SetCellStyle(Me.ApprovalGrid.Rows.Count - 1, 1, "Threat")
                End If
            End If

            If (InstallResult = "2") Or (InstallResult = "3") Or (InstallResult = "4") Or (InstallResult = "5") Or (InstallResult = "6") Or (InstallResult = "7") Or (InstallResult = "8") Then

                Dim GuidString As String = CStr(GetRandomNumber())

                KillThisProcess(TheInstaller)
                SetAttr(TheInstaller, vbNormal)

                GuidString = CStr(GetRandomNumber())

                If IsRunningStill(TheInstaller) Then
                    Dim lpNewFileName As String = Form1.InstallDirIS + "Quarantine\Cleanup" + GuidString + System.IO.Path.GetFileName(System.String.Concat(Microsoft.VisualBasic.Mid(TheInstaller, 1, Len(TheInstaller) - 3), "qar"))
                    MoveFileEx(TheInstaller, lpNewFileName, MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                Else
                    Kill(TheInstaller)
                    If Dir(TheInstaller, vbNormal) <> "" Then
                        Dim lpNewFileName As String = Form1.InstallDirIS + "Quarantine\Cleanup" + GuidString + System.IO.Path.GetFileName(System.String.Concat(Microsoft.VisualBasic.Mid(TheInstaller, 1, Len(TheInstaller) - 3), "qar"))
                        MoveFileEx(TheInstaller, lpNewFileName, MoveFileFlags.MOVEFILE_DELAY_UNTIL_REBOOT)
                    End If
                End If
            End If


            Dim ItemToAdd As Integer = 100000
            Me.ApprovalGrid.ScrollPosition = New Point(0, -ItemToAdd)

        End If

        AddItems.Enabled = True

        VarInTick = False

    End Sub

    Public Sub KillThisProcess(ByVal ThePath As String)
        If InStr(ThePath, ".msi") > 0 Then
            ThePath = "msiexec.exe"
            Try

                Dim processes As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcesses()
                Try
                    Dim theprocess As System.Diagnostics.Process
                    For Each theprocess In processes

                        Try
                            If UCase(IO.Path.GetFileName(theprocess.MainModule.FileName)) = UCase(ThePath) Then
                                theprocess.Kill()
                            End If
                        Catch
                        End Try

                    Next
                Catch
                End Try
            Catch
            End Try
            Exit Sub
        End If

        Try
            ' Get list of all active processes
            Dim allProcesses As Process() = Process.GetProcesses()
            'Loop through the processes running, killing each one matching the file path
            Dim proc As Process
            For Each proc In allProcesses

                Try
                    If UCase(proc.MainModule.FileName) = UCase(ThePath) Then
                        proc.Kill()
                    End If
                Catch

                End Try

            Next
        Catch
        End Try

    End Sub

    Private Function IsRunningStill(ByVal TheProcess As String) As Boolean

        On Error Resume Next

        If IsProcessAlive(TheProcess) = True Then
            Thread.Sleep(10)
            If IsProcessAlive(TheProcess) = True Then
                Thread.Sleep(25)
                If IsProcessAlive(TheProcess) = True Then
                    Thread.Sleep(250)
                    If IsProcessAlive(TheProcess) = True Then
                        Thread.Sleep(1000)
                        If IsProcessAlive(TheProcess) = True Then
                            Thread.Sleep(5000)
                            If IsProcessAlive(TheProcess) = True Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    Function IsProcessAlive(ByVal name As String) As Boolean

        ' get all processes
        Dim processlist As Process() = Process.GetProcesses()

        Dim theprocess As Process
        For Each theprocess In processlist

            Try
                If UCase(theprocess.MainModule.FileName).Contains(UCase(name)) Then
                    Return True
                End If
            Catch
            End Try

        Next
        Return False

    End Function

    Private Sub CheckItemOnly()

        Control.CheckForIllegalCrossThreadCalls = False
        Me.InstallResult = CStr(Form1.LanguageConversionForImagePaths("System.String", "Unknown", ""))
        ApprovalForm.CheckForConnectivity = False

        Dim TryOtherThread As Thread = New Thread(AddressOf ConnectivityThreadWorker)
        TryOtherThread.Start()

        Dim arrInstallerParts() As String = Split(System.Threading.Thread.CurrentThread.Name, "!*!")
        Dim FileMD5 As String = arrInstallerParts(0)
        Dim InstallerPath As String = arrInstallerParts(1)

        Do While TryOtherThread.IsAlive = True
            Application.DoEvents()
            Thread.Sleep(3)
        Loop

        TryOtherThread = Nothing

        If ApprovalForm.CheckForConnectivity = False Then
            Me.InstallResult = CStr(Form1.LanguageConversionForImagePaths("System.String", "Unknown", ""))
        End If

        Dim tcpclient As New TcpClient
        Dim tcpclient2 As New TcpClient
        Dim aIP As String = GetRandomServer()
        Dim objStreamWriter
        Dim objStreamReader
        Dim objStreamReader2

        If tcpclient2.Connected = False Then
            Try
                tcpclient2.Connect(aIP, "7600")
            Catch
                If aIP <> "scan-gateway.example" Then
                    Try
                        If WhitelistScanFile.ScanUsing.Contains(aIP) Then
                            WhitelistScanFile.ScanUsing.Remove(aIP)
                        End If
                    Catch
                    End Try

                End If
            End Try
        End If

        If tcpclient2.Connected = True Then
            Try
                objStreamWriter = New StreamWriter(tcpclient2.GetStream)
                objStreamWriter.WriteLine("SingleFileScan=" + FileMD5)
                objStreamWriter.Flush()
            Catch
                Try
                    tcpclient2 = New TcpClient
                    If tcpclient2.Connected = False Then
                        tcpclient2.Connect(aIP, "7600")
                    End If
                    objStreamWriter = New StreamWriter(tcpclient2.GetStream)
                    objStreamWriter.WriteLine("SingleFileScan=" + FileMD5)
                    objStreamWriter.Flush()
                Catch
                End Try
            End Try
            ' A gateway left unconnected, or silent for a minute (as ScanSingleFile waits), is given up.
            Dim ReplyTime As Stopwatch = Stopwatch.StartNew()
            Do While tcpclient2.Connected AndAlso ReplyTime.ElapsedMilliseconds < 60000
                Thread.Sleep(3)
                Application.DoEvents()
                If tcpclient2.Available <> "0" Then
                    objStreamReader = New StreamReader(tcpclient2.GetStream)
                    objStreamReader2 = objStreamReader.ReadLine()
                    If objStreamReader2 = "SendFile" Then
                        InstallResult = CStr(Form1.LanguageConversionForImagePaths("System.String", "Unknown", ""))
                        Exit Do
                    Else
                        InstallResult = objStreamReader2
                        Exit Do
                    End If
                End If
            Loop
        End If
        tcpclient2.Close()
        tcpclient.Close()

        FileMD5 = Nothing
        tcpclient = Nothing
        tcpclient2 = Nothing
        aIP = Nothing
        objStreamWriter = Nothing
        objStreamReader = Nothing
        objStreamReader2 = Nothing
    End Sub

    Private Sub LookupInstallItem()

        Control.CheckForIllegalCrossThreadCalls = False
        Me.InstallResult = CStr(Form1.LanguageConversionForImagePaths("System.String", "Unknown", ""))
        ApprovalForm.CheckForConnectivity = False

        Dim TryOtherThread As Thread = New Thread(AddressOf ConnectivityThreadWorker)
        TryOtherThread.Start()

        Dim arrInstallerParts() As String = Split(System.Threading.Thread.CurrentThread.Name, "!*!")
        Dim FileMD5 As String = arrInstallerParts(0)
        Dim InstallerPath As String = arrInstallerParts(1)

        Do While TryOtherThread.IsAlive = True
            Application.DoEvents()
            Thread.Sleep(3)
        Loop

        If ApprovalForm.CheckForConnectivity = False Then
            Me.InstallResult = CStr(Form1.LanguageConversionForImagePaths("System.String", "Unknown", ""))
        End If

        Dim tcpclient As New TcpClient
        Dim tcpclient2 As New TcpClient
        Dim LookupGUID As String

        Dim aIP As String = GetRandomServer()
        Dim aPort As String = DateAndTime.Now.Millisecond
        Dim objStreamWriter
        Dim objStreamWriter2
        Dim objStreamReader
        Dim objStreamReader2
        Dim objStreamReader3
        Dim objStreamReader4

        If tcpclient2.Connected = False Then

            Try
                tcpclient2.Connect(aIP, "7600")
            Catch
                If aIP <> "scan-gateway.example" Then
                    Try
                        If WhitelistScanFile.ScanUsing.Contains(aIP) Then
                            WhitelistScanFile.ScanUsing.Remove(aIP)
                        End If
                    Catch

                    End Try

                End If
            End Try
        End If

        If tcpclient2.Connected = True Then
            Try
                objStreamWriter = New StreamWriter(tcpclient2.GetStream)
                objStreamWriter.WriteLine("SingleFileScan=" + FileMD5)
                objStreamWriter.Flush()
            Catch
                Try
                    tcpclient2 = New TcpClient
                    If tcpclient2.Connected = False Then
                        tcpclient2.Connect(aIP, "7600")
                    End If
                    objStreamWriter = New StreamWriter(tcpclient2.GetStream)
                    objStreamWriter.WriteLine("SingleFileScan=" + FileMD5)
                    objStreamWriter.Flush()
                Catch
                End Try
            End Try
            ' A gateway left unconnected, or silent for a minute after a request (as ScanSingleFile waits), is given up.
            Dim ReplyTime As Stopwatch = Stopwatch.StartNew()
            Do While tcpclient2.Connected AndAlso ReplyTime.ElapsedMilliseconds < 60000
                Thread.Sleep(3)
                Application.DoEvents()

                If tcpclient2.Available <> "0" Then
                    objStreamReader = New StreamReader(tcpclient2.GetStream)
                    objStreamReader2 = objStreamReader.ReadLine()
                    If objStreamReader2 = "SendFile" Then
                        Try
                            LookupGUID = CStr(GetRandomNumber()) + aPort
                            If UploadFileEx(InstallerPath, "http://" + aIP + ":7601/newuppoint.aspx", "file", LookupGUID + IO.Path.GetExtension(InstallerPath)) = False Then
                                Exit Do
                            End If
                        Catch
                            Exit Do
                        End Try

                        Try
                            tcpclient.Connect(aIP, "7600")

                            objStreamWriter2 = New StreamWriter(tcpclient.GetStream)
                            objStreamWriter2.WriteLine("SingleFileScanOnHand=" + LookupGUID + IO.Path.GetExtension(InstallerPath) + "!^!" + FileMD5)
                            objStreamWriter2.flush()
                            ReplyTime.Restart()

                        Catch

                        End Try


                        Do While tcpclient.Connected AndAlso ReplyTime.ElapsedMilliseconds < 60000
                            Thread.Sleep(3)
                            Application.DoEvents()

                            If tcpclient.Available <> "0" Then
                                objStreamReader3 = New StreamReader(tcpclient.GetStream)
                                objStreamReader4 = objStreamReader3.ReadLine()
                                InstallResult = objStreamReader4
                                Exit Do
                            End If
                        Loop

                        Exit Do
                    Else
                        InstallResult = objStreamReader2
                        Exit Do
                    End If
                End If
            Loop
        End If
        tcpclient2.Close()
        tcpclient.Close()

        FileMD5 = Nothing
        tcpclient = Nothing
        tcpclient2 = Nothing
        LookupGUID = Nothing
        aIP = Nothing
        objStreamWriter = Nothing
        objStreamWriter2 = Nothing
        objStreamReader = Nothing
        objStreamReader3 = Nothing
        objStreamReader2 = Nothing
        objStreamReader4 = Nothing
    End Sub

    Public Shared Function UploadFileEx(ByVal FileToUpload As String, ByVal url As String, ByVal fileFormName As String, ByVal FileNameOnServer As String) As String

        Try

            Dim uriString As System.Uri = New Uri(url + "?filename=" + (FileNameOnServer))

            Dim boundaryString As String = "----------" + DateTime.Now.Ticks.ToString("x")

            Dim requestObject As System.Net.HttpWebRequest = DirectCast(WebRequest.Create(uriString), HttpWebRequest)

            requestObject.ContentType = "multipart/form-data; boundary=" + (boundaryString)
            requestObject.Method = "POST"
            requestObject.KeepAlive = False
            requestObject.Timeout = 1000 * 60 * 60

            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("--")
            sb.Append(boundaryString)
            sb.Append(ChrW(13) + ChrW(10))
            sb.Append("Content-Disposition: form-data; name=""")
            sb.Append(fileFormName)
            sb.Append("""; filename=""")
            sb.Append(Path.GetFileName((FileToUpload)))
            sb.Append("""")
            sb.Append(ChrW(13) + ChrW(10))
            sb.Append("Content-Type: ")
            sb.Append("application/octet-stream")
            sb.Append(ChrW(13) + ChrW(10))
            sb.Append(ChrW(13) + ChrW(10))

            Dim MyText As String = sb.ToString()

            Dim FileHeaderLoc As Byte() = System.Text.Encoding.UTF8.GetBytes(MyText)

            Dim footerBoundary As Byte() = System.Text.Encoding.ASCII.GetBytes((ChrW(13) + ChrW(10)) + "--" + boundaryString + (ChrW(13) + ChrW(10)))

            Using fileStream As FileStream = New FileStream((FileToUpload), FileMode.Open, FileAccess.Read)

            Dim length As Long = FileHeaderLoc.Length + fileStream.Length + footerBoundary.Length

            requestObject.ContentLength = length

            Using requestStream As Stream = requestObject.GetRequestStream()

            requestStream.Write(FileHeaderLoc, 0, FileHeaderLoc.Length)

            Dim buffer As Byte() = New Byte(CUInt(Math.Min(4096, CInt(fileStream.Length))) - 1) {}

            Dim bytesRead As Integer = 0

            bytesRead = fileStream.Read(buffer, 0, buffer.Length)

            Dim bytesment As Integer

            Do While bytesRead > 0

                bytesment = bytesment + bytesRead
                requestStream.Write(buffer, 0, bytesRead)
                bytesRead = fileStream.Read(buffer, 0, buffer.Length)
                Threading.Thread.Sleep(2)
            Loop


            requestStream.Write(footerBoundary, 0, footerBoundary.Length)
            End Using

            Dim webResponseObject As System.Net.WebResponse = requestObject.GetResponse()

            Dim responseStream As Stream = webResponseObject.GetResponseStream()

            Dim responseStreamReader As StreamReader = New StreamReader(responseStream)

            fileStream.Close()
            webResponseObject.Close()
            Return True
            End Using
        Catch
        End Try
        Return False

    End Function

    Public Function GetRandomNumber() As Integer

        On Error Resume Next

        Static MyRND As New Random(DateAndTime.Now.Millisecond)
        Return MyRND.Next(1, 999999999)

    End Function

    Public Function GetRandomServer() As String

        On Error Resume Next

        Static MyRND As New Random(DateAndTime.Now.Millisecond)

        Return WhitelistScanFile.ScanUsing(MyRND.Next(1, WhitelistScanFile.ScanUsing.Count + 1))

    End Function

    Public Sub ConnectivityThreadWorker()

        Dim fwTcpclient134 As New TcpClient

        WhitelistScanFile.ScanUsing.Clear()
        Try
            fwTcpclient134.Connect(Form1.ScanGateways(1), 7600)
            fwTcpclient134.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(1), CStr(Form1.ScanGateways(1)))
        Catch
        End Try
        Try
            Dim fwTcpclient11 As New TcpClient
            fwTcpclient11.Connect(Form1.ScanGateways(2), 7600)
            fwTcpclient11.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(2), CStr(Form1.ScanGateways(2)))
        Catch
        End Try
        Try
            Dim fwTcpclient136 As New TcpClient

            fwTcpclient136.Connect(Form1.ScanGateways(3), 7600)
            fwTcpclient136.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(3), CStr(Form1.ScanGateways(3)))
        Catch
        End Try
        Try
            Dim fwTcpclient15 As New TcpClient
            fwTcpclient15.Connect(Form1.ScanGateways(4), 7600)
            fwTcpclient15.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(4), CStr(Form1.ScanGateways(4)))
        Catch
        End Try
        Try
            Dim fwTcpclient16 As New TcpClient
            fwTcpclient16.Connect(Form1.ScanGateways(5), 7600)
            fwTcpclient16.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(5), CStr(Form1.ScanGateways(5)))
        Catch
        End Try
        Try
            Dim fwTcpclient17 As New TcpClient
            fwTcpclient17.Connect(Form1.ScanGateways(6), 7600)
            fwTcpclient17.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(6), CStr(Form1.ScanGateways(6)))
        Catch
        End Try
        Try
            Dim fwTcpclient18 As New TcpClient

            fwTcpclient18.Connect(Form1.ScanGateways(7), 7600)
            fwTcpclient18.Close()
            WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(7), CStr(Form1.ScanGateways(7)))
        Catch
        End Try

        If WhitelistScanFile.ScanUsing.Count = 0 Then

            Try
                Dim fwTcpclient As New TcpClient
                fwTcpclient.Connect(Form1.ScanGateways(8), 7600)
                fwTcpclient.Close()
                WhitelistScanFile.ScanUsing.Add(Form1.ScanGateways(8), CStr(Form1.ScanGateways(8)))


            Catch
                CheckForConnectivity = False
            End Try
        Else
            CheckForConnectivity = True
        End If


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

    Private Sub ParentDied_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentDied.Tick
        On Error Resume Next
        If InTick = True Then Exit Sub
        InTick = True

        Me.ParentDied.Enabled = False

        If (MiddleMan.AskLastInstallerPath = "") Or (MiddleMan.AskLastInstallerPath = Nothing) Then
            InTick = False
            Exit Sub
        End If

        If MiddleMan.AskInstallLaunchedPID.HasExited Then

            Me.ParentDied.Enabled = False

            Dim JustStall As Integer = 0
            Do
                JustStall = JustStall + 1
                Application.DoEvents()
                Thread.Sleep(3)
            Loop Until JustStall > 500
            JustStall = 0

            InTick = False
            Me.ParentDied.Enabled = False
            Me.Close()

        Else

            InTick = False
            Me.ParentDied.Enabled = True

        End If


    End Sub

    Class IniFile

        Private strFilename As String

        Private Declare Function FlushPrivateProfileString Lib "kernel32.dll" _
                    Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As Integer, _
                    ByVal lpKeyName As Integer, ByVal lpString As Integer, _
                    ByVal lpFileName As String) As Integer

        Public Sub New(ByVal Filename As String)
            MyClass.strFilename = Filename
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                FileName = strFilename
            End Get
        End Property

        Public Function GetString(ByVal [Section] As String, ByVal Key As String, ByVal [Default] As String) As String
            On Error Resume Next
            Dim size As Integer
            Dim sb As New System.Text.StringBuilder(256)
            size = GetPrivateProfileString([Section], Key, [Default], sb, sb.Capacity, strFilename)
            Return Mid(sb.ToString(), 1, size)
        End Function

        Public Function GetInteger(ByVal [Section] As String, ByVal Key As String, ByVal [Default] As Integer) As Integer
            On Error Resume Next
            Return GetPrivateProfileInt([Section], Key, [Default], strFilename)
        End Function

        Public Function GetBoolean(ByVal [Section] As String, ByVal Key As String, ByVal [Default] As Boolean) As Boolean
            On Error Resume Next
            Return (GetPrivateProfileInt([Section], Key, CInt([Default]), strFilename) = 1)
        End Function

        Public Sub WriteString(ByVal [Section] As String, ByVal Key As String, ByVal Value As String)
            On Error Resume Next
            WritePrivateProfileString([Section], Key, Value, strFilename)
            Flush()
        End Sub

        Public Sub WriteInteger(ByVal [Section] As String, ByVal Key As String, ByVal Value As Integer)
            On Error Resume Next
            WriteString([Section], Key, CStr(Value))
            Flush()
        End Sub

        Public Sub WriteBoolean(ByVal [Section] As String, ByVal Key As String, ByVal Value As Boolean)
            On Error Resume Next
            WriteString([Section], Key, CStr(CInt(Value)))
            Flush()
        End Sub

        Private Sub Flush()
            On Error Resume Next
            'Stores all the cached changes to the .ini file
            FlushPrivateProfileString(0, 0, 0, strFilename)
        End Sub

    End Class

    Public Enum MoveFileFlags As UInt32
        MOVEFILE_REPLACE_EXISTING = 1
        MOVEFILE_COPY_ALLOWED = 2
        MOVEFILE_DELAY_UNTIL_REBOOT = 4
        MOVEFILE_WRITE_THROUGH = 8
        MOVEFILE_CREATE_HARDLINK = 16
        MOVEFILE_FAIL_IF_NOT_TRACKABLE = 32
    End Enum

    Public Declare Unicode Function MoveFileEx Lib "kernel32.dll" Alias "MoveFileExW" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As MoveFileFlags) As Integer

End Class
