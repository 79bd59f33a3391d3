' Runs an on-demand folder scan and reconciles its results. FolderScanOnDemand stamps the
' last-scan time and calls InitScan. CheckInternet then probes the ScanGateways servers on a
' worker thread, filling ScanUsing and setting CheckForConnectivity. If a server is reachable, the
' MD5 thread and, when BuildList is not empty, the file-scan thread run while the UI thread pumps
' messages and honours StopScan and PauseScan. RemoveGoodsFromMainList parses a "!&!"-separated
' result file, removes matched hashes from LockClass.BuildList, and records threat counts,
' ThreatsArray entries and TheCacheResults entries along the way.
Imports System.Security.Cryptography
Imports System.Web.UI
Imports System.Management
Imports System.Threading
Imports System.IO
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Security
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.Remoting
Imports Common.IPCAdmin
Imports C1.Win.C1FlexGrid
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each line of FileToClean is read as fields split on "!&amp;!", with the hash first and the
    ''' score second. Scores that match "0" or "700" are cleared from BuildList, and 700 hashes are
    ''' also appended to bp_a.dat. "Unknown" hashes are cached as unknown. Any other score is
    ''' tallied as suspicious (1) or threat (above 1) for every BuildList entry holding that hash,
    ''' and then cached.
    ''' </summary>
    Sub RemoveGoodsFromMainList(ByVal FileToClean As String)
        ' A runtime error moves on to the next statement, so a missing file or a line without a
        ' second field does not end the method.
        On Error Resume Next
        If StopScan = True Then Exit Sub
        ' TimerDead stays True while the list is processed and is set back to False at the end;
        ' the early StopScan exit above leaves it untouched.
        TimerDead = True
        Dim CleanFiles As StreamReader
        ' FirstRunBool is read once, so every line in this pass sees the same value.
        Dim RunOnceCheck As Boolean = FirstRunForm.FirstRunBool
        Dim CheckArray As String()
        Dim LineIndex As Integer
        Dim _whitelistLines As String
        Dim InputFile As New StreamReader(FileToClean)
        Dim _content As String = InputFile.ReadToEnd()
        InputFile.Close()
        CleanFiles = New StreamReader(InstallDirIS & "bp_a.dat")
        _whitelistLines = CleanFiles.ReadToEnd
        CleanFiles.Close()
        ' The list is split on CRLF and later matched with Array.IndexOf, so a hash must equal a
        ' whole line exactly, case included.
        CheckArray = Split(_whitelistLines, vbCrLf)
        Dim Lines As String() = Split(_content, vbCrLf)
        ScanProgress.Value = 0
        ' Only indices 0 to UBound-1 are visited, so the final element is never read. For
        ' "a\r\nb\r\n", Split gives ["a","b",""] with UBound 2, and the loop covers 0..1, which
        ' skips the empty tail.
        ScanProgress.MaxValue = UBound(Lines) - 1
        For LineIndex = 0 To UBound(Lines) - 1
            ScanProgress.Value = LineIndex
            ' InStr returns a position, and Or combines the two as integers, so any non-zero
            ' position makes the test true. "!&!700" is listed separately because it does not
            ' contain "!&!0".
            If InStr(Lines(LineIndex), "!&!0") Or InStr(Lines(LineIndex), "!&!700") Then
                If InStr(Lines(LineIndex), "!&!700") <> 0 Then
                    Dim MD5SS As String() = Split(Lines(LineIndex), "!&!")
                    ' The hash is compared only against the file contents loaded at the start of
                    ' the method; newly appended lines are not added to CheckArray.
                    If Array.IndexOf(CheckArray, MD5SS(0)) = -1 Then
                        Dim VirusPath As String = InstallDirIS & "bp_a.dat"
                        Dim objWriter As New System.IO.StreamWriter(VirusPath, True)
                        objWriter.WriteLine(MD5SS(0))
                        objWriter.Close()
                    End If

                End If
                Dim strArray() As String
                strArray = Split(Lines(LineIndex), "!&!")
                ' BuildList maps file paths (its keys, see GetKey below) to hashes (its values).
                ' IndexOfValue finds the first match only, so the loop removes every file that
                ' shares this hash.
                Do Until LockClass.BuildList.IndexOfValue(strArray(0)) = -1
                    LockClass.BuildList.RemoveAt(LockClass.BuildList.IndexOfValue(strArray(0)))
                Loop
            ElseIf InStr(Lines(LineIndex), "!&!Unknown") Then
                ' Unknown results are cached only when FirstRunBool was False on entry.
                If RunOnceCheck = False Then
                    Dim strArray() As String
                    strArray = Split(Lines(LineIndex), "!&!")
                    ' obj serialises access to TheCacheResults. The Contains test keeps Add from
                    ' meeting a key that is already present, and the key is upper-cased so hashes
                    ' of either case share one entry.
                    SyncLock obj
                        If LockClass.TheCacheResults.Contains(UCase(strArray(0))) = False Then
                            ' The cached value is the localized word "Unknown" rather than a
                            ' numeric score.
                            LockClass.TheCacheResults.Add(UCase(strArray(0)), LanguageConversionForImagePaths("System.String", "Unknown", ""))
                        End If
                    End SyncLock
                End If

            Else

                Dim strArray() As String
                strArray = Split(Lines(LineIndex), "!&!")
                Do Until LockClass.BuildList.IndexOfValue(strArray(0)) = -1
                    ' strArray(1) is a string, so VB converts it to a number for these
                    ' comparisons. The counters rise once per BuildList entry, so two files with
                    ' the same hash and score 5 add 2 to ThreatCount.
                    If strArray(1) = 1 Then
                        Interlocked.Increment(SuspiciousCount)
                    ElseIf strArray(1) > 1 Then
                        Interlocked.Increment(ThreatCount)
                    End If
                    If strArray(1) > 1 Then
                        ' The entry reads "Virus!*!<Remove>!*!name!*!folder!*!score", and the same
                        ' string is passed as both arguments. The file path comes from BuildList's
                        ' key at the current index.
                        ThreatsArray.Add("Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & System.IO.Path.GetFileName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & System.IO.Path.GetDirectoryName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & strArray(1), "Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & System.IO.Path.GetFileName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & System.IO.Path.GetDirectoryName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & strArray(1))
                    Else
                        ' Suspicious entries are added only when an identical string is not
                        ' already in ThreatsArray; the Virus branch above makes no such check.
                        If ThreatsArray.Contains(LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & System.IO.Path.GetFileName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & System.IO.Path.GetDirectoryName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & strArray(1)) = False Then
                            ThreatsArray.Add(LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & System.IO.Path.GetFileName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & System.IO.Path.GetDirectoryName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & strArray(1), LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & System.IO.Path.GetFileName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & System.IO.Path.GetDirectoryName(CStr(LockClass.BuildList.GetKey(LockClass.BuildList.IndexOfValue(strArray(0))))) & "!*!" & strArray(1))
                        End If
                    End If
                    ' Removal must come after the entry is recorded, because the path is read
                    ' through IndexOfValue. This removal is also what moves the loop toward
                    ' IndexOfValue = -1.
                    LockClass.BuildList.RemoveAt(LockClass.BuildList.IndexOfValue(strArray(0)))

                Loop
                ' The score is cached once per line, whether or not any BuildList entry matched.
                SyncLock obj
                    If LockClass.TheCacheResults.Contains(UCase(strArray(0))) = False Then
                        LockClass.TheCacheResults.Add(UCase(strArray(0)), UCase(strArray(1)))
                    End If
                End SyncLock
            End If


        Next
        TimerDead = False
        CheckArray = Nothing
        _whitelistLines = Nothing
    End Sub
    ''' <summary>
    ''' The flag is reset to False before the probe starts, so a True from an earlier run cannot
    ''' survive. The UI thread then pumps messages every 3 ms until the probe thread ends, and the
    ''' caller reads CheckForConnectivity afterwards.
    ''' </summary>
    Sub CheckInternet()
        On Error Resume Next
        CheckForConnectivity = False
        Dim ScanGatewaysThread As New Thread(AddressOf ScanServerThread)
        ScanGatewaysThread.Start()
        Do While ScanGatewaysThread.IsAlive
            Application.DoEvents()
            Thread.Sleep(3)
        Loop
    End Sub
    ''' <summary>
    ''' Items 1 to 7 of ScanGateways are probed in turn on port 7600. Each probe sends "Alive" and
    ''' waits for a "Yes" line, and every server that answers "Yes" is added to ScanUsing, keyed by
    ''' itself. A failed connect falls through the empty Catch to the next server.
    ''' </summary>
    Sub ScanServerThread()
        ' ScanUsing is cleared first, so it lists only the servers that answered in this run.
        ScanUsing.Clear()
        Dim ClientSocket As New System.Net.Sockets.TcpClient()
        Try
            ' The port is given as the string "7600", which VB converts to the Integer that
            ' Connect expects.
            ClientSocket.Connect(ScanGateways.Item(1).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            ' The wait counts at least 5000 iterations of Sleep(1), so a silent server costs at
            ' least about five seconds.
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                ' Available is compared numerically with "0"; a non-zero value means reply bytes
                ' have arrived.
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(1), ScanGateways.Item(1))
                        ' Exit Try jumps to Finally, which closes the socket; any reply other than
                        ' "Yes" ends the wait without adding the server.
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 1
        ClientSocket = New System.Net.Sockets.TcpClient()
        Try
            ' This is the same probe for item 2; its result is added to ScanUsing alongside any
            ' others.
            ClientSocket.Connect(ScanGateways.Item(2).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(2), ScanGateways.Item(2))
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 2
        ClientSocket = New System.Net.Sockets.TcpClient()
        Try
            ' This is the same probe for item 3.
            ClientSocket.Connect(ScanGateways.Item(3).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(3), ScanGateways.Item(3))
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 3
        ClientSocket = New System.Net.Sockets.TcpClient()
        Try
            ' This is the same probe for item 4.
            ClientSocket.Connect(ScanGateways.Item(4).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(4), ScanGateways.Item(4))
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 4
        ClientSocket = New System.Net.Sockets.TcpClient()
        Try
            ' This is the same probe for item 5.
            ClientSocket.Connect(ScanGateways.Item(5).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(5), ScanGateways.Item(5))
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 5
        ClientSocket = New System.Net.Sockets.TcpClient()
        Try
            ' This is the same probe for item 6.
            ClientSocket.Connect(ScanGateways.Item(6).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(6), ScanGateways.Item(6))
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 6
        ClientSocket = New System.Net.Sockets.TcpClient()
        Try
            ' This is the same probe for item 7, the last to use the Alive/Yes exchange.
            ClientSocket.Connect(ScanGateways.Item(7).ToString, "7600")
            Dim sw As New System.IO.StreamWriter(ClientSocket.GetStream())
            sw.WriteLine("Alive")
            sw.Flush()
            Dim _timeoutso As Integer = 5000
            Dim CounterV As Integer = 0
            Do
                CounterV = CounterV + 1
                Thread.Sleep(1)
                Application.DoEvents()
                If ClientSocket.Available <> "0" Then
                    Dim aliveLine As New StreamReader(ClientSocket.GetStream())
                    Dim _lines = aliveLine.ReadLine
                    If _lines = "Yes" Then
                        ScanUsing.Add(ScanGateways.Item(7), ScanGateways.Item(7))
                        Exit Try
                    Else
                        Exit Do
                    End If
                End If
                If CounterV > _timeoutso Then Exit Do
            Loop
        Catch
        Finally
            ClientSocket.Close()
        End Try
        'Scan Data Server 7
        If ScanUsing.Count = 0 Then
            ' Only when none of items 1 to 7 answered, a bare TCP connect to item 8 is enough to
            ' count it as usable, with no Alive/Yes exchange. An exception from the connect marks
            ' the run as offline.
            Try
                Dim ClientSocketTest As New System.Net.Sockets.TcpClient()
                ClientSocketTest.Connect(ScanGateways.Item(8), 7600)
                ClientSocketTest.Close()
                ScanUsing.Add(ScanGateways.Item(8), ScanGateways.Item(8))
                CheckForConnectivity = True
            Catch
                CheckForConnectivity = False
            End Try
        Else
            ' One server answering "Yes" is enough for connectivity.
            CheckForConnectivity = True
        End If
    End Sub
    Sub WriteLog(ByVal TextToLog As String)
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' The scan steps run in a fixed order: time stamp, InitScan, connectivity check, hashing, file
    ''' scan and FinishScan. The status text at the end is chosen by StopScan.
    ''' </summary>
    Sub FolderScanOnDemand()

        On Error Resume Next
        WriteLog("Scan Started")
        Dim MyInput As New IniFile(Application.StartupPath & "\Settings.ini")
        ' The same date-and-time string is written to Settings.ini and shown in LastScanText.
        MyInput.WriteString("LastScan", "Date", Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate))
        LastScanText.Text = Now.Date & " " & FormatDateTime(TimeOfDay, DateFormat.GeneralDate)
        LastScanLight.BackgroundImage = My.Resources.checkSmall
        InitScan()
        'Check Internet Connection
        CheckInternet()
        ' With no reachable server, the user is told, the stop-button handler runs, and the method
        ' returns before any hashing starts.
        If CheckForConnectivity = False Then
            MsgBox(LanguageConversionForImagePaths("System.String", "Please connect to the internet before scanning your computer.", ""), MsgBoxStyle.Information)
            StopScanButton_Click(Me, Nothing)
            Exit Sub
        End If
        Call StartMD5ScanFOLDER()
        ' The file-scan phase is skipped when hashing left BuildList empty.
        If LockClass.BuildList.Count > 0 Then StartFileScan()
        FinishScan()

        ' FinishScan runs on both the cancelled and the completed path; only the status text
        ' differs.
        If StopScan = True Then
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Canceled", "")
            ScanActivity.Visible = False
        Else
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scan Complete", "")
            ScanActivity.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' The folder list and two "True" flags reach MD5Thread through the thread's Name, joined with
    ''' "!^!", for example "C:\Data!^!True!^!True". This thread method takes no parameter.
    ''' </summary>
    Sub StartMD5ScanFOLDER()
        On Error Resume Next
        Dim FoldersToScan As String = Nothing

        FoldersToScan = ScanTheseFolders

        Dim StartMyMD5ScanThread As New Thread(AddressOf MD5Thread)
        StartMyMD5ScanThread.Name = FoldersToScan & "!^!" & "True" & "!^!" & "True"
        StartMyMD5ScanThread.Start()
        ' StopScan only ends this wait; the worker thread is not aborted here. While PauseScan is
        ' True, the inner loop keeps the status text set to "Scanning Paused".
        Do While StartMyMD5ScanThread.IsAlive = True
            Thread.Sleep(5)
            Application.DoEvents()
            If StopScan = True Then Exit Do
            While PauseScan = True
                Application.DoEvents()
                Thread.Sleep(5)
                TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
            End While
        Loop

    End Sub
    ''' <summary>
    ''' This follows the same wait pattern as StartMD5ScanFOLDER, but StopScan is tested before each
    ''' sleep.
    ''' </summary>
    Sub StartFileScan()
        On Error Resume Next
        Dim MyFileScanThread As New Thread(AddressOf FileScanThread)
        MyFileScanThread.Start()
        Do While MyFileScanThread.IsAlive = True
            If StopScan = True Then Exit Do
            While PauseScan = True
                Application.DoEvents()
                Thread.Sleep(5)
                TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
            End While
            Thread.Sleep(5)
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' The method returns True when a fixed web address returns any response. Any exception thrown
    ''' by GetResponse returns False.
    ''' </summary>
    Function QuickConnectionCheck() As Boolean
        Dim _Uri As New System.Uri("http://www.vendor-site.example/")
        Dim _Req As System.Net.WebRequest = System.Net.WebRequest.Create(_Uri)
        Dim _resp As System.Net.WebResponse
        Try
            _resp = _Req.GetResponse
            _resp.Close()
            _Req = Nothing
            Return True
        Catch ex As Exception
            _Req = Nothing
            Return False
        End Try
    End Function

End Class
