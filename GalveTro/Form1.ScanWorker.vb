Imports System.IO
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports IPC.Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Scanning and Signature  Functions"

    Public Sub ScanWorker(ByVal stateInfo As Object)
        Control.CheckForIllegalCrossThreadCalls = False
        Dim InstalledPath As String
        Dim TheData As DataHolder = CType(stateInfo, DataHolder)
        Dim ClientSocket2, ClientSocket As New TcpClient
        Dim FileNewName As String
        Dim RandomServer As String = GetRandomServer()
        Dim TheMillisecond As String
        Dim SR1, SR2 As Object
        Dim TheText, TheText2 As Object
        Dim TheFileOriginal As String = TheData.Data
        TheMillisecond = CStr(Now.Millisecond)
        InstalledPath = UCase(Application.StartupPath)
        Dim FileHash As String
        Dim CachedResult As Object
        Dim SW1, SW2 As Object

        If UCase(TheFileOriginal) = InstalledPath & "\MELLEDOR.EXE" Then
            GoTo ItemDone
        End If

        SyncLock obj
            FileHash = CStr(LockClass.BuildList(UCase(TheFileOriginal)))
            If FileHash = Nothing Then
                CachedResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
            Else
                If LockClass.TheCacheResults.ContainsKey(UCase(FileHash)) Then
                    CachedResult = LockClass.TheCacheResults(LockClass.BuildList(UCase(TheFileOriginal)))
                Else
                    CachedResult = LanguageConversionForImagePaths("System.String", "Unknown", "")
                End If
            End If
        End SyncLock

        If CachedResult = "700" Then GoTo ItemDone

        If Not CachedResult = LanguageConversionForImagePaths("System.String", "Unknown", "") Then
            If CachedResult = "1" Then
                Interlocked.Increment(SuspiciousCount)
            Else
                Interlocked.Increment(ThreatCount)
            End If
            If CachedResult > 1 Then
                ThreatsArray.Add("Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & CachedResult, "Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & CachedResult)
            Else
                ThreatsArray.Add(LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & CachedResult, LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & CachedResult)
            End If
            GoTo ItemDone
        End If

        If Not ClientSocket.Connected Then
            Try
                ClientSocket.Connect(RandomServer, "7600")
            Catch
                If Not RandomServer = "mainscan.example" Then
                    Try
                        If ScanUsing.Contains(RandomServer) Then ScanUsing.Remove(RandomServer)
                    Catch
                    End Try
                End If
            End Try
        End If

        If ClientSocket.Connected Then
            Try
                SW1 = New System.IO.StreamWriter(ClientSocket.GetStream())
                SW1.WriteLine("SingleFileScan=" & FileHash)
                SW1.Flush()
            Catch e As Exception
                Try
                    ClientSocket.Close()
                    ClientSocket = New TcpClient
                    If Not ClientSocket.Connected Then ClientSocket.Connect(RandomServer, 7600)
                    SW1 = New System.IO.StreamWriter(ClientSocket.GetStream())
                    SW1.WriteLine("SingleFileScan=" & FileHash)
                    SW1.Flush()
                Catch
                    GoTo ItemDone
                End Try
            End Try

            ' A gateway silent for a minute (as ScanSingleFile waits), pauses aside, is given up.
            Dim ReplyTime As Stopwatch = Stopwatch.StartNew()
            Try
            Do
                Thread.Sleep(3)
                System.Windows.Forms.Application.DoEvents()

                If StopScan = True OrElse ReplyTime.ElapsedMilliseconds > 60000 Then GoTo ItemDone
                While PauseScan = True
                    System.Windows.Forms.Application.DoEvents()
                    Thread.Sleep(5)
                    ShowScanningPaused()
                    ReplyTime.Restart()
                End While

                If Not ClientSocket.Available = 0 Then
                    SR1 = New System.IO.StreamReader(ClientSocket.GetStream())
                    TheText = SR1.ReadLine
                    If TheText = "SendFile" Then
                        Try
                            FileNewName = GetRandomNumber() & TheMillisecond
                            If Not CBool(UploadFileEx(TheFileOriginal, "http://" & RandomServer & ":7601/newuppoint.aspx", "file", FileNewName & Path.GetExtension(TheFileOriginal), False)) Then GoTo ItemDone

                            If StopScan = True Then GoTo ItemDone
                            While PauseScan = True
                                System.Windows.Forms.Application.DoEvents()
                                Thread.Sleep(5)
                                ShowScanningPaused()
                            End While

                        Catch
                            GoTo ItemDone
                        End Try

                        Try
                            ClientSocket2.Connect(RandomServer, 7600)
                            SW2 = New System.IO.StreamWriter(ClientSocket2.GetStream())
                            SW2.WriteLine("SingleFileScanOnHand=" & FileNewName & Path.GetExtension(TheFileOriginal) & "!^!" & FileHash)
                            SW2.flush()
                            ReplyTime.Restart()
                        Catch
                            GoTo ItemDone
                        End Try

                        Do
                            Thread.Sleep(3)

                            System.Windows.Forms.Application.DoEvents()

                            If Not ClientSocket2.Available = 0 Then
                                SR2 = New System.IO.StreamReader(ClientSocket2.GetStream())
                                TheText2 = SR2.ReadLine
                                If TheText2 > 0 Then

                                    If TheText2 = 1 Then
                                        Interlocked.Increment(SuspiciousCount)
                                    Else
                                        Interlocked.Increment(ThreatCount)
                                    End If
                                    If TheText2 > 1 Then
                                        ThreatsArray.Add("Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText2, "Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText2)
                                    Else
                                        ThreatsArray.Add(LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText2, LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText2)
                                    End If
                                    GoTo ItemDone
                                ElseIf TheText2 = 0 Then
                                    GoTo ItemDone
                                End If
                            End If

                            If StopScan = True OrElse ReplyTime.ElapsedMilliseconds > 60000 Then GoTo ItemDone
                            While PauseScan = True
                                System.Windows.Forms.Application.DoEvents()
                                Thread.Sleep(5)
                                ShowScanningPaused()
                                ReplyTime.Restart()
                            End While
                        Loop
                    ElseIf TheText > "0" And TheText <> "700" Then
                        If TheText = "1" Then
                            Interlocked.Increment(SuspiciousCount)
                        Else
                            Interlocked.Increment(ThreatCount)
                        End If
                        If TheText > 1 Then
                            ThreatsArray.Add("Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText, "Virus!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText)
                        Else
                            ThreatsArray.Add(LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText, LanguageConversionForImagePaths("System.String", "Suspicious", "") & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & Path.GetFileName(TheFileOriginal) & "!*!" & Path.GetDirectoryName(TheFileOriginal) & "!*!" & TheText)
                        End If
                        GoTo ItemDone
                    ElseIf TheText = "0" Then
                        GoTo ItemDone
                    End If
                    GoTo ItemDone
                End If
            Loop
            Catch
            End Try
        End If
ItemDone:
        Interlocked.Increment(ThreadsComplete)
        ClientSocket.Close()
        ClientSocket2.Close()
        TheData = Nothing
        FileHash = Nothing
        ClientSocket2 = Nothing
        ClientSocket = Nothing
        FileNewName = Nothing
        RandomServer = Nothing
        SW1 = Nothing
        SW2 = Nothing
        SR1 = Nothing
        SR2 = Nothing
        TheText = Nothing
        TheText2 = Nothing
        ScanLocker.Release()
    End Sub

    Private Sub ShowScanningPaused()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf ShowScanningPaused))
        Else
            TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
        End If
    End Sub

    Public Shared Function UploadFileEx(ByVal FileToUpload As String, ByVal url As String, ByVal fileFormName As String, ByVal FileNameOnServer As String, ByVal CompressFile As Boolean) As String
        If CompressFile = True Then
            Dim ZipUtility As ZipUtil = New ZipUtil
            ZipUtility.CompressFile(FileToUpload, FileToUpload & "temp")
            Kill(FileToUpload)
            Rename(FileToUpload & "temp", FileToUpload)
        End If
        Try

            Dim uri As New System.Uri(url + "?filename=" & FileNameOnServer)
            Dim Boundary As String

            Dim byteArray As Byte()

            Boundary = "----------" & (System.DateTime.Now.Ticks.ToString("x"))
            Dim UploadRequest As Net.HttpWebRequest = CType(Net.HttpWebRequest.Create(uri), Net.HttpWebRequest)

            UploadRequest.ContentType = "multipart/form-data; boundary=" + Boundary
            UploadRequest.Method = "POST"
            UploadRequest.KeepAlive = False
            UploadRequest.Timeout = (1000 * 60) * 60

            ' Build up the post message header
            Dim sb As New System.Text.StringBuilder()
            sb.Append("--")
            sb.Append(Boundary)
            sb.Append(ControlChars.CrLf)
            sb.Append("Content-Disposition: form-data; name=" + Chr(34))
            sb.Append(fileFormName)
            sb.Append(Chr(34) & "; filename=" & Chr(34))
            sb.Append(System.IO.Path.GetFileName(FileToUpload))
            sb.Append("""")
            sb.Append(ControlChars.CrLf)
            sb.Append("Content-Type: ")
            sb.Append("application/octet-stream")
            sb.Append(ControlChars.CrLf)
            sb.Append(ControlChars.CrLf)

            Dim PostHeader As String = sb.ToString()

            Dim bpostHeader As Byte()

            bpostHeader = System.Text.Encoding.UTF8.GetBytes(PostHeader)

            ' Build the trailing boundary string as a byte array 
            ' ensuring the boundary appears on a line by itself
            Dim boundaryBytes As Byte() = _
                System.Text.Encoding.ASCII.GetBytes(ControlChars.CrLf + "--" + _
                Boundary + ControlChars.CrLf)

            Using fileStream As New System.IO.FileStream(FileToUpload, _
                    System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim length As Long = bpostHeader.Length + fileStream.Length + _
                        boundaryBytes.Length
            UploadRequest.ContentLength = length

            Using requestStream As System.IO.Stream = UploadRequest.GetRequestStream()

            ' Write out our post header 
            requestStream.Write(bpostHeader, 0, bpostHeader.Length)

            ' Write out the file contents

            byteArray = New Byte(CInt(System.Math.Min(4096, CInt(fileStream.Length)) - 1)) {}

            Dim bytesRead As Integer = 0
            bytesRead = fileStream.Read(byteArray, 0, byteArray.Length)

            While bytesRead > 0

                If StopScan = True Then Exit While

                While PauseScan = True
                    System.Windows.Forms.Application.DoEvents()
                    Thread.Sleep(5)
                    My.Forms.Form1.ShowScanningPaused()
                End While

                ' Write chunk to output stream
                Dim UploadedSoFar As Integer

                UploadedSoFar += bytesRead
                requestStream.Write(byteArray, 0, bytesRead)
                bytesRead = fileStream.Read(byteArray, 0, byteArray.Length)

            End While

            requestStream.Write(boundaryBytes, 0, boundaryBytes.Length)
            End Using
            Using responder As Net.WebResponse = UploadRequest.GetResponse()
            Dim s As Stream = responder.GetResponseStream()
            Dim sr As StreamReader = New StreamReader(s)
            sr.Close()
            End Using

            fileStream.Close()
            End Using

            Return True
        Catch
            Return False
        End Try


    End Function


#End Region

End Class
