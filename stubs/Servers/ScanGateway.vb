' Stands in for the vendor's scan gateways (*.scangate.example, *.scan-gateway.example,
' *.gateway.example, gw1-gw8.example, mainscan.example, primary-node.example). TCP 7600, one
' request line per connection: Alive, SingleFileScan=/HybridScan=<md5>, SingleFileScanOnHand=
' <name>!^!<md5>, CheckList=<n>.dat, CertScan=<subject>!*!<issuer>. HTTP 7601: newuppoint.aspx
' uploads and ScanMe/<file> downloads; HTTP 81: myupload.aspx uploads. It rates an MD5 from
' scangate.dat beside this program, read on every request: lines "<md5> <rating>" (1 suspicious,
' 2-8 threats) and "cert <subject>" (a trusted signer). A file it was sent and found on no list
' is clean (0); a hash it has neither listed nor seen is asked for (SendFile) or Unknown in a list.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading

Module ScanGateway
    Private ReadOnly Uploads As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ScanMe")
    Private ReadOnly ListFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "scangate.dat")
    Private ReadOnly Seen As Hashtable = Hashtable.Synchronized(New Hashtable)

    Sub Start()
        Directory.CreateDirectory(Uploads)
        If Not File.Exists(ListFile) Then File.WriteAllText(ListFile, "")
        Dim Tcp As New TcpListener(IPAddress.Loopback, 7600)
        Tcp.Start()
        Call New Thread(Sub()
                            Do
                                ThreadPool.QueueUserWorkItem(AddressOf Answer, Tcp.AcceptTcpClient())
                            Loop
                        End Sub).Start()
        For Each Port As Integer In {7601, 81}
            Try
                Servers.Listen(AddressOf Transfer, "http://*:" & Port & "/")
            Catch ex As Exception
                Console.Error.WriteLine("scan gateway: port " & Port & ": " & ex.Message)
            End Try
        Next
    End Sub

    Private Function Rating(ByVal Hash As String) As String
        For Each Line As String In File.ReadAllLines(ListFile)
            Dim Parts() As String = Line.Trim.Split({" "c}, 2)
            If Parts.Length = 2 AndAlso String.Equals(Parts(0), Hash, StringComparison.OrdinalIgnoreCase) Then Return Parts(1).Trim
        Next
        Return If(Seen.ContainsKey(Hash.ToUpper), "0", Nothing)
    End Function

    Private Sub Answer(ByVal State As Object)
        Using Client As TcpClient = CType(State, TcpClient), Stream As NetworkStream = Client.GetStream()
            Try
                Dim Request As String = If(New StreamReader(Stream).ReadLine(), "")
                Dim Reply As String = Nothing
                Dim Value As String = Mid(Request, InStr(Request, "=") + 1)
                If Request = "Alive" Then
                    Reply = "Yes"
                ElseIf Request.StartsWith("SingleFileScan=") Or Request.StartsWith("HybridScan=") Then
                    Reply = If(Rating(Value), "SendFile")
                ElseIf Request.StartsWith("SingleFileScanOnHand=") Then
                    Dim Parts() As String = Split(Value, "!^!")
                    Dim Sent As String = Path.Combine(Uploads, Path.GetFileName(Parts(0)))
                    Dim Hash As String = Parts(1)
                    If File.Exists(Sent) Then
                        Using Hasher As MD5 = MD5.Create()
                            Hash = BitConverter.ToString(Hasher.ComputeHash(File.ReadAllBytes(Sent))).Replace("-", "")
                        End Using
                        File.Delete(Sent)
                    End If
                    Seen(Hash.ToUpper) = True
                    Reply = Rating(Hash)
                ElseIf Request.StartsWith("CheckList=") Then
                    Dim List() As Byte = File.ReadAllBytes(Path.Combine(Uploads, Path.GetFileName(Value)))
                    File.Delete(Path.Combine(Uploads, Path.GetFileName(Value)))
                    If List.Length > 1 AndAlso List(0) = &H1F AndAlso List(1) = &H8B Then
                        Using Unzip As New GZipStream(New MemoryStream(List), CompressionMode.Decompress), Plain As New MemoryStream
                            Unzip.CopyTo(Plain)
                            List = Plain.ToArray()
                        End Using
                    End If
                    Dim Done As New StringBuilder
                    For Each Hash As String In Encoding.ASCII.GetString(List).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        Done.Append(Hash & "!&!" & If(Rating(Hash), "Unknown") & vbCrLf)
                    Next
                    File.WriteAllText(Path.Combine(Uploads, "DONE_" & Path.GetFileName(Value)), Done.ToString)
                    Reply = "ListDone"
                ElseIf Request.StartsWith("CertScan=") Then
                    Dim Trusted As Boolean = File.ReadAllLines(ListFile).Contains("cert " & Split(Value, "!*!")(0))
                    Reply = If(Trusted, "Good", "NotFound")
                End If
                If Reply IsNot Nothing Then
                    Dim Bytes() As Byte = Encoding.ASCII.GetBytes(Reply & vbCrLf)
                    Stream.Write(Bytes, 0, Bytes.Length)
                End If
            Catch ex As Exception
                Console.Error.WriteLine("scan gateway: " & ex.Message)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Keeps the file part of a multipart upload under ScanMe (named by ?filename= or by the part's
    ''' own file name) or sends back a file from ScanMe.
    ''' </summary>
    Private Sub Transfer(ByVal State As Object)
        Dim Context As HttpListenerContext = CType(State, HttpListenerContext)
        Try
            Dim Name As String = Path.GetFileName(Context.Request.Url.AbsolutePath)
            If Context.Request.HttpMethod = "POST" Then
                Dim Body As New MemoryStream
                Context.Request.InputStream.CopyTo(Body)
                Dim Text As String = Encoding.GetEncoding(28591).GetString(Body.ToArray())
                Dim Boundary As String = vbCrLf & "--" & Split(Context.Request.ContentType, "boundary=")(1)
                Dim Start As Integer = Text.IndexOf(vbCrLf & vbCrLf) + 4
                Dim Header As String = Text.Substring(0, Start)
                Name = If(Context.Request.QueryString("filename"), Split(Mid(Header, InStr(Header, "filename=""") + 10), """")(0))
                File.WriteAllBytes(Path.Combine(Uploads, Path.GetFileName(Name)), Body.ToArray().Skip(Start).Take(Text.IndexOf(Boundary, Start) - Start).ToArray())
            ElseIf File.Exists(Path.Combine(Uploads, Name)) Then
                Dim Bytes() As Byte = File.ReadAllBytes(Path.Combine(Uploads, Name))
                Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Else
                Context.Response.StatusCode = 404
            End If
        Catch ex As Exception
            Context.Response.StatusCode = 500
            Console.Error.WriteLine("scan gateway: " & ex.Message)
        End Try
        Context.Response.Close()
    End Sub
End Module
