Imports System.Net.Sockets
Imports System.IO
Imports System.Threading

Module LookupCert

    Public Sub LookupCertSub()

        Form1.TheCertResult = "NotFound"

        'Fill our gateways collection
        ScanGateways.Clear()
        ScanGateways.Add("mercury.scan-gateway.example", "mercury.scan-gateway.example")
        ScanGateways.Add("venus.scan-gateway.example", "venus.scan-gateway.example")
        ScanGateways.Add("terra.scan-gateway.example", "terra.scan-gateway.example")
        ScanGateways.Add("mars.scan-gateway.example", "mars.scan-gateway.example")
        ScanGateways.Add("jupiter.scan-gateway.example", "jupiter.scan-gateway.example")
        ScanGateways.Add("saturn.scan-gateway.example", "saturn.scan-gateway.example")
        ScanGateways.Add("neptune.scan-gateway.example", "neptune.scan-gateway.example")
        ScanGateways.Add("pluto.scan-gateway.example", "pluto.scan-gateway.example")

        'init vars
        Dim TheFileToHash As String = System.Threading.Thread.CurrentThread.Name

        If File.Exists(TheFileToHash) = False Then
            Form1.TheCertResult = "NotFound"
            Exit Sub
        End If

        Dim Certs As String = VerifySigner(TheFileToHash)

        If Certs = "Unknown!*!Unknown" Then
            Form1.TheCertResult = "NotFound"
            Exit Sub
        End If

        Dim splitty As String() = Split(Certs, "!*!")

        Dim Subject As String = splitty(0)
        Dim Issuer As String = splitty(1)

        If Subject = "" Or Subject = Nothing Then
            Form1.TheCertResult = "NotFound"
            Exit Sub
        End If

        Try
            CheckInternet()
        Catch
        End Try

        If Form1.CheckForConnectivity = False Then 'No Internet Connection Is Detected
            Form1.TheCertResult = "NotFound"
        End If

        ' We create a new TcpClient
        Dim client As New TcpClient
        Dim TheClient2 As New TcpClient
        Dim ForMailServer As String
        Dim RandomizedServer2 As String
        Dim writer1 As Object
        Dim writer2 As Object
        Dim read As Object
        Dim read2 As Object
        Dim messaged As Object
        Dim messaged2 As Object

        ForMailServer = GetRandomServer()

        If TheClient2.Connected = False Then
            Try
                'Try Connecting To One The Mail Servers
                TheClient2.Connect(ForMailServer, "7600")
            Catch
                'If Cant Connect, This Means Server Is Down. Remove It
                'Remove Server From Choosen Collection
                If ForMailServer <> "pluto.scan-gateway.example" Then
                    Try
                        If ScanUsing.Contains(ForMailServer) = True Then
                            ScanUsing.Remove(ForMailServer)
                        End If
                    Catch
                    End Try
                End If
            End Try
        End If

        If TheClient2.Connected Then

            Try
                writer1 = New StreamWriter(TheClient2.GetStream())
                writer1.WriteLine("CertScan=" & Subject & "!*!" & Issuer)
                writer1.Flush()
            Catch
                Try
                    TheClient2.Close()
                    TheClient2 = New TcpClient
                    If TheClient2.Connected = False Then
                        TheClient2.Connect(ForMailServer, "7600")
                    End If
                    writer1 = New StreamWriter(TheClient2.GetStream())
                    writer1.WriteLine("CertScan=" & Subject & "!*!" & Issuer)
                    writer1.Flush()
                Catch
                End Try
            End Try


MyLoop:
            Application.DoEvents()
            Thread.Sleep(3)

            If TheClient2.Connected AndAlso Not TheClient2.Available = "0" Then
                read = New StreamReader(TheClient2.GetStream())
                messaged = read.ReadLine()

                Form1.TheCertResult = messaged

            ElseIf TheClient2.Connected Then
                GoTo MyLoop
            End If

        End If

        'Close Connection And Dispose Of Objects
        TheClient2.Close()
        client.Close()
        client = Nothing
        TheClient2 = Nothing
        RandomizedServer2 = Nothing
        ForMailServer = Nothing
        writer1 = Nothing
        writer2 = Nothing
        read = Nothing
        read2 = Nothing
        messaged = Nothing
        messaged2 = Nothing


    End Sub

    Private Function VerifySigner(ByVal TheFile As String) As String
        Try
            Dim wasHiddenOrSystem As Boolean
            If IsHiddenOrSystem(TheFile) Then
                SetAttribNormal(TheFile)
                wasHiddenOrSystem = True
            End If

            If File.Exists(TheFile) Then
                Dim ok As Boolean
                Try
                    ok = GalveTro.Security.WinTrust.WinTrust.VerifyEmbeddedSignature(TheFile)

                    If ok Then
                        Dim subjectName As String
                        Dim issuerName As String

                        Dim x509 As New System.Security.Cryptography.X509Certificates.X509Certificate2(TheFile)

                        subjectName = x509.Subject.ToString
                        issuerName = x509.Issuer.ToString

                        VerifySigner = subjectName & "!*!" & issuerName
                        If wasHiddenOrSystem Then SetAttribHiddenSystem(TheFile)
                        Exit Function

                    Else
                        ' Failed to verify signature, either file not signed
                        ' or signature was altered.
                        If wasHiddenOrSystem Then SetAttribHiddenSystem(TheFile)
                        VerifySigner = "Unknown!*!Unknown"
                        Exit Function

                    End If
                Catch ex As Exception
                    ' Failed to verify signature of file -- error.
                    If wasHiddenOrSystem Then SetAttribHiddenSystem(TheFile)
                    VerifySigner = "Unknown!*!Unknown"
                    Exit Function
                End Try
            Else
                VerifySigner = "Unknown!*!Unknown"
                Exit Function

            End If

        Catch ex As Exception
            VerifySigner = "Unknown!*!Unknown"
            Exit Function
        End Try

    End Function

End Module
