' Looks up a file's verdict from a pool of remote scan gateways, running the network work on a
' background thread while the caller keeps the UI responsive. ScanSingleFile checks the file,
' starts CheckSingleFile with the path carried in the thread's Name, and polls until the worker
' finishes, times out or is cancelled. The worker first runs CheckInternet, which probes the
' gateways on a further thread to fill ScanUsing and Connectivity. It then picks one gateway at
' random and sends the file's hash, uploading the file over HTTP only when the gateway answers
' "SendFile". The verdict travels back through the shared ThreatResultStr field, so the module
' holds one verdict at a time.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text


Module WhitelistScanFile
    ''' <summary>
    ''' Set only by ScanServerThread: True when at least one gateway was accepted, False when none
    ''' could be reached. CheckSingleFile reads it to preset the verdict.
    ''' </summary>
    Public Connectivity As String
    ''' <summary>
    ''' Full list of eight gateway host names, rebuilt on each ScanSingleFile call. Keys equal
    ''' values so entries can be found by name, and ScanServerThread reads them by 1-based position,
    ''' with the eighth used only as a fallback.
    ''' </summary>
    Public ScanGateways As New Collection
    ''' <summary>
    ''' Gateways accepted by the latest probe, cleared at the start of every probe and drawn from by
    ''' GetRandomServer.
    ''' </summary>
    Public ScanUsing As New Collection
    ''' <summary>
    ''' Verdict handed from the worker thread back to ScanSingleFile, reset to "Unknown" on each
    ''' call and overwritten with the line a gateway replies.
    ''' </summary>
    Public ThreatResultStr As String

    ''' <summary>
    ''' Returns the gateway's verdict line, or "Unknown" when the file is missing, larger than
    ''' FileSizeLimit bytes, or the worker runs past TimeoutMS. A file of exactly FileSizeLimit
    ''' bytes is still scanned.
    ''' </summary>
    Public Function ScanSingleFile(TheFullPathFile As String, TimeoutMS As Integer, FileSizeLimit As Integer) As String
        ' Clearing first lets the Adds run on every call, since adding a key already present in a
        ' Collection raises an error.
        ScanGateways.Clear()
        ScanGateways.Add("mercury.scangate.example", "mercury.scangate.example")
        ScanGateways.Add("venus.scangate.example", "venus.scangate.example")
        ScanGateways.Add("terra.scangate.example", "terra.scangate.example")
        ScanGateways.Add("mars.scangate.example", "mars.scangate.example")
        ScanGateways.Add("jupiter.scangate.example", "jupiter.scangate.example")
        ScanGateways.Add("saturn.scangate.example", "saturn.scangate.example")
        ScanGateways.Add("neptune.scangate.example", "neptune.scangate.example")
        ScanGateways.Add("pluto.scangate.example", "pluto.scangate.example")

        ' Reset before any early return so that a verdict left from the previous file is never
        ' returned.
        ThreatResultStr = "Unknown"

        If System.IO.File.Exists(TheFullPathFile) = False Then
            Return "Unknown"
        End If

        Dim fileI As System.IO.FileInfo
        fileI = New System.IO.FileInfo(TheFullPathFile)
        If fileI.Length > FileSizeLimit Then
            Return "Unknown"
        End If
        fileI = Nothing

        Dim ScanThread As New Threading.Thread(AddressOf CheckSingleFile)
        Dim ScanTime As New Stopwatch
        ' CheckSingleFile takes no arguments, so the path travels in the thread's Name and is read
        ' back there from CurrentThread.Name.
        ScanThread.Name = TheFullPathFile
        ScanThread.Start()
        ScanTime.Start()
        ' Polls every 3 ms while pumping UI messages. With TimeoutMS of 5000, the worker is
        ' aborted once just over 5000 ms have passed since it was started.
        While ScanThread.IsAlive
            Threading.Thread.Sleep(3)
            Application.DoEvents()
            If ScanTime.ElapsedMilliseconds > TimeoutMS Then
                ' The worker is stopped, so that its late verdict cannot become the next file's.
                ScanThread.Abort()
                Return "Unknown"
            End If
            ' Cancelling ends the wait without aborting the worker and returns whatever
            ' ThreatResultStr holds at that moment.
            If Form1.CancelWhitelist = True Then Exit While
        End While

        ScanThread = Nothing
        ScanTime.Stop()
        ScanTime = Nothing

        Return ThreatResultStr
    End Function


    ''' <summary>
    ''' Worker body run on the thread started by ScanSingleFile: probes the gateways, picks one, and
    ''' follows the gateway's protocol until a verdict line arrives, writing it to ThreatResultStr.
    ''' Its wait loops have no time limit of their own; they end on a reply, on
    ''' Form1.CancelWhitelist, or when the caller aborts the thread.
    ''' </summary>
    Public Sub CheckSingleFile()
        'do check server connectivity first
        Try
            ' Blocks until the probe thread has rebuilt ScanUsing and set Connectivity, which
            ' GetRandomServer below depends on.
            CheckInternet()
        Catch

        End Try

        Dim TheFullPathFile
        Dim FileMD5
        Try
            ' The path comes from the thread Name set by ScanSingleFile. If hashing throws,
            ' FileMD5 stays Nothing and the messages below carry no hash.
            TheFullPathFile = Threading.Thread.CurrentThread.Name
            FileMD5 = MD5_ver2.MD5File2(TheFullPathFile)
        Catch

        End Try

        ' With no reachable gateway, the verdict is preset to the text
        ' Form1.LanguageConversionForImagePaths returns for "Unknown". The code still goes on to
        ' try a connection.
        If Connectivity = False Then
            ThreatResultStr = Form1.LanguageConversionForImagePaths("System.String", "Unknown", "")
        End If

        Dim ClientSocket2 As New TcpClient
        Dim RemoteSocket As New TcpClient
        Dim FileUploadedNameOnServer As String
        Dim objWriter
        Dim objWriter2
        Dim objReader1
        Dim objReader
        Dim ResultReceived
        Dim ResultReceived2
        Dim randServer As String

        ' Random pick among the accepted gateways. When ScanUsing is empty, the error is
        ' suppressed and randServer is Nothing, so the connect below falls into its Catch.
        randServer = GetRandomServer()
        Dim TimeValue As String
        ' Millisecond part of the clock, 0 to 999, appended to the upload name below.
        TimeValue = Now.Millisecond

        If Not RemoteSocket.Connected Then
            Try
                RemoteSocket.Connect(randServer, "7600")
            Catch
                ' A gateway that refused the connection is dropped from ScanUsing, except the
                ' eighth fallback gateway. The removal lasts only until the next probe, because
                ' ScanServerThread clears ScanUsing first.
                If Not randServer = "pluto.scangate.example" Then
                    Try
                        If ScanUsing.Contains(randServer) Then
                            ScanUsing.Remove(randServer)
                        End If

                    Catch

                    End Try
                End If
            End Try
        End If

        ' If no connection was made, nothing is sent and the verdict set earlier is kept.
        If RemoteSocket.Connected Then
            Try
                objWriter = New StreamWriter(RemoteSocket.GetStream())
                ' First protocol message carries only the hash, so the gateway can answer without
                ' receiving the file.
                objWriter.WriteLine("SingleFileScan=" & FileMD5)
                objWriter.Flush()
            Catch
                ' On a write failure the message is retried once on a fresh connection to the same
                ' gateway. A second failure is ignored.
                Try
                    RemoteSocket = New TcpClient
                    If Not RemoteSocket.Connected Then
                        RemoteSocket.Connect(randServer, "7600")
                    End If
                    objWriter = New StreamWriter(RemoteSocket.GetStream())
                    objWriter.WriteLine("SingleFileScan=" & FileMD5)
                    objWriter.Flush()
                Catch
                End Try
            End Try

            ' Waits for one reply line: "SendFile" leads to an upload, and any other line is taken
            ' as the verdict itself.
            Do
                If Form1.CancelWhitelist = True Then
                    Exit Do
                End If


                Threading.Thread.Sleep(3)
                Application.DoEvents()
                ' Comparison binds tighter than Not, so this tests that bytes are waiting. A new
                ' reader is made for each reply.
                If Not RemoteSocket.Available = "0" Then
                    objReader1 = New StreamReader(RemoteSocket.GetStream)
                    ResultReceived = objReader1.ReadLine

                    If ResultReceived = "SendFile" Then
                        Try
                            ' Upload name is a random number followed by the millisecond value.
                            ' For example, 123456 and 42 give "12345642", and the file's extension
                            ' is added after it.
                            FileUploadedNameOnServer = GetRandomNumber() & TimeValue

                            ' Sent uncompressed to the same gateway's HTTP port 7601. A failed or
                            ' throwing upload ends the exchange without writing a verdict.
                            If UploadFileExProgress(TheFullPathFile, "http://" & randServer & ":7601/newuppoint.aspx", "file", FileUploadedNameOnServer & Path.GetExtension(TheFullPathFile), False) = False Then
                                Exit Do
                            End If
                        Catch
                            Exit Do
                        End Try

                        Try

                            ' The upload notice goes on a second connection rather than
                            ' RemoteSocket. Its message pairs the server-side file name and the
                            ' hash, separated by "!^!".
                            ClientSocket2.Connect(randServer, "7600")
                            objWriter2 = New StreamWriter(ClientSocket2.GetStream())
                            objWriter2.WriteLine("SingleFileScanOnHand=" & FileUploadedNameOnServer & Path.GetExtension(TheFullPathFile) & "!^!" & FileMD5)
                            objWriter2.flush()

                        Catch

                        End Try

                        ' Waits for the verdict on the second connection, jumping to the shared
                        ' cleanup on cancel or once one line has arrived.
                        Do
                            If Form1.CancelWhitelist = True Then
                                GoTo EndFunction
                            End If


                            Threading.Thread.Sleep(3)
                            Application.DoEvents()

                            If Not ClientSocket2.Available = "0" Then
                                objReader = New StreamReader(ClientSocket2.GetStream)
                                ResultReceived2 = objReader.ReadLine

                                ThreatResultStr = ResultReceived2
                                GoTo EndFunction
                            End If

                        Loop


                    Else
                        ' Any reply other than "SendFile" is stored as the verdict without an
                        ' upload.
                        ThreatResultStr = ResultReceived
                        Exit Do
                    End If

                End If


            Loop

        End If

' Shared exit for every path out of the exchange. Both sockets are closed whether or not they ever
' connected.
EndFunction:

        RemoteSocket.Close()
        ClientSocket2.Close()

        FileMD5 = Nothing
        ClientSocket2 = Nothing
        RemoteSocket = Nothing
        FileUploadedNameOnServer = Nothing
        randServer = Nothing
        objWriter = Nothing
        objWriter2 = Nothing
        objReader1 = Nothing
        objReader = Nothing
        ResultReceived = Nothing
        ResultReceived2 = Nothing

    End Sub

    ''' <summary>
    ''' Runs ScanServerThread on its own thread and busy-waits for it, pumping UI messages every 3
    ''' ms. Errors are suppressed, so callers learn the outcome only through Connectivity and
    ''' ScanUsing.
    ''' </summary>
    Public Sub CheckInternet()
        On Error Resume Next
        Dim ServerCheckThread As New Threading.Thread(AddressOf ScanServerThread)
        ServerCheckThread.Start()
        While ServerCheckThread.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(3)
        End While
    End Sub

    ''' <summary>
    ''' Probes the first seven gateways one after another. Each gets an "Alive" line and is accepted
    ''' only if its first reply line is exactly "Yes". The wait per gateway is 5000 polls with a 1
    ''' ms sleep each, so a silent gateway holds the probe for at least about 5 seconds.
    ''' </summary>
    Public Sub ScanServerThread()
        ' Starts from an empty list so that gateways accepted by an earlier probe are not reused
        ' without being checked again.
        ScanUsing.Clear()
        Dim client As New TcpClient
        Try
            ' A failed connection goes to the empty Catch and the gateway is simply not added.
            ' Finally closes the client either way.
            client.Connect(ScanGateways(1).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(1), ScanGateways(1))
                        Exit Do
                    Else
                        ' Any reply other than "Yes" ends the wait too, but leaves the gateway
                        ' out.
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try
        ' A fresh TcpClient is needed because a closed one cannot connect again. The same block
        ' repeats for gateways 2 to 7.
        client = New TcpClient
        Try
            client.Connect(ScanGateways(2).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(2), ScanGateways(2))

                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try
        client = New TcpClient
        Try
            client.Connect(ScanGateways(3).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(3), ScanGateways(3))
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try
        client = New TcpClient
        Try
            client.Connect(ScanGateways(4).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(4), ScanGateways(4))
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try

        client = New TcpClient
        Try
            client.Connect(ScanGateways(5).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(5), ScanGateways(5))
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try


        client = New TcpClient
        Try
            client.Connect(ScanGateways(6).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(6), ScanGateways(6))
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try


        client = New TcpClient
        Try
            client.Connect(ScanGateways(7).ToString, "7600")
            Dim objWriter = New StreamWriter(client.GetStream())
            objWriter.WriteLine("Alive")
            objWriter.Flush()
            Dim WaitTime = 5000
            Dim c = 0
            Do
                c += 1
                Threading.Thread.Sleep(1)
                Application.DoEvents()
                If Not client.Available = "0" Then
                    Dim objReader1 = New StreamReader(client.GetStream)
                    Dim ResultReceived = objReader1.ReadLine

                    If ResultReceived = "Yes" Then
                        ScanUsing.Add(ScanGateways(7), ScanGateways(7))
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
                If c > WaitTime Then
                    Exit Do
                End If
                If Form1.CancelWhitelist = True Then Exit Do
            Loop
        Catch
        Finally
            client.Close()
        End Try


        ' The eighth gateway is tried only when none of the seven answered "Yes". A bare TCP
        ' connect, without the "Alive" exchange, is enough to accept it.
        If ScanUsing.Count = 0 Then
            Try
                Dim ClientSocket3 As New TcpClient
                ClientSocket3.Connect(ScanGateways(8), 7600)
                ClientSocket3.Close()
                ScanUsing.Add(ScanGateways(8), ScanGateways(8))
                Connectivity = True
            Catch
                ' Connectivity is False only when all seven probes failed and the fallback could
                ' not be reached.
                Connectivity = False
            End Try
        Else
            Connectivity = True
        End If


    End Sub

    ''' <summary>
    ''' Picks uniformly among ScanUsing's 1-based items: with three gateways, Next(1, 4) returns 1,
    ''' 2 or 3. The Static generator is seeded once from the clock's millisecond and kept across
    ''' calls.
    ''' </summary>
    Public Function GetRandomServer() As String
        On Error Resume Next
        Static Generator As System.Random = New System.Random(Now.Millisecond)
        Dim ServerIndex As Integer
        ServerIndex = Generator.Next(1, ScanUsing.Count + 1)

        Return ScanUsing.Item(ServerIndex)

    End Function

    ''' <summary>
    ''' Returns a value from 1 to 999999998, since Next's upper bound is exclusive. It has its own
    ''' Static generator, seeded the same way as GetRandomServer's.
    ''' </summary>
    Public Function GetRandomNumber() As Integer

        Static Generator As System.Random = New System.Random(Now.Millisecond)
        Dim LastRandomNumber As Integer
        LastRandomNumber = Generator.Next(1, 999999999)
        Return LastRandomNumber
    End Function


    ''' <summary>
    ''' Posts the file as one multipart/form-data part, with the server-side name in the filename
    ''' query parameter. It reports True only when the body is written and a response arrives; any
    ''' exception, including an error status raised by GetResponse, yields False.
    ''' </summary>
    Public Function UploadFileExProgress(ByVal FileToUpload As String, ByVal url As String, ByVal fileFormName As String, ByVal FileNameOnServer As String, ByVal CompressFile As Boolean) As String

        ' Compression replaces the file on disk: the file is zipped to a temporary path, the
        ' original is deleted, and the temporary copy is renamed into its place. CheckSingleFile
        ' passes False, so its files are left unchanged.
        If CompressFile = True Then
            Dim zipr As New ZipUtil
            zipr.CompressFile(FileToUpload, FileToUpload & "temp")

            Kill(FileToUpload)
            Rename(FileToUpload & "temp", FileToUpload)
        End If

        Const newLine As String = vbCrLf

        Try
            Dim uri As New Uri(url & "?filename=" & FileNameOnServer)
            ' Boundary is ten dashes plus the current tick count in hex, so it changes with each
            ' call.
            Dim boundary As String = "----------" & DateTime.Now.Ticks.ToString("x")
            Dim request As HttpWebRequest = WebRequest.Create(uri)
            request.ContentType = "multipart/form-data; boundary=" & boundary
            request.Method = "POST"
            request.KeepAlive = False
            ' One hour, expressed in milliseconds.
            request.Timeout = 3600000


            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("--")
            sb.Append(boundary)
            sb.Append(newLine)
            sb.Append("Content-Disposition: form-data; name=""")
            sb.Append(fileFormName)
            sb.Append("""; filename=""")
            ' The part's filename is the local file's name, while the name the server should store
            ' it under travels in the query string.
            sb.Append(Path.GetFileName(FileToUpload))
            sb.Append("""")
            sb.Append(newLine)
            sb.Append("Content-Type: ")
            sb.Append("application/octet-stream")
            sb.Append(newLine)
            sb.Append(newLine)
            Dim PostData As String = sb.ToString()
            Dim bfPostData() As Byte = Encoding.UTF8.GetBytes(PostData)
            Dim bfLineEnd() As Byte = Encoding.ASCII.GetBytes(newLine & "--" & boundary & newLine)
            Using fs As New FileStream(FileToUpload, FileMode.Open, FileAccess.Read)

            ' ContentLength must equal the exact bytes written: header, whole file, then trailer.
            ' A 10,000-byte file with a 150-byte header and a 31-byte trailer gives 10,181.
            Dim postLength As Long = bfPostData.Length + fs.Length + bfLineEnd.Length
            request.ContentLength = postLength
            Using requestStream As Stream = request.GetRequestStream()

            requestStream.Write(bfPostData, 0, bfPostData.Length)

            ' Buffer is 4096 bytes, or the file size if smaller. A zero-length file gives an empty
            ' buffer, the first Read returns 0, and only the header and trailer are sent.
            Dim readbytes() As Byte = New Byte(CUInt(Math.Min(4096, CInt(fs.Length))) - 1) {}

            Dim byteDone As Integer = 0
            Dim BytesRead As Integer = 0

            BytesRead = fs.Read(readbytes, 0, readbytes.Length)

            Do While BytesRead > 0
                ' Form1.StopScan ends the copy early, which leaves the body shorter than the
                ' ContentLength declared above.
                If Form1.StopScan = True Then Exit Do
                byteDone += BytesRead
                requestStream.Write(readbytes, 0, BytesRead)
                BytesRead = fs.Read(readbytes, 0, readbytes.Length)
            Loop
            requestStream.Write(bfLineEnd, 0, bfLineEnd.Length)
            End Using
            ' GetResponse waits for the server to answer; the response body itself is not read.
            Dim httpWebResponse As WebResponse = request.GetResponse()
            Dim responseStream As Stream = httpWebResponse.GetResponseStream()
            Dim responseReader As StreamReader = New StreamReader(responseStream)

            fs.Close()
            httpWebResponse.Close()
            Return True
            End Using
        Catch
            Return False
        End Try
    End Function

End Module
