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
        Dim FileToCheck As String = System.Threading.Thread.CurrentThread.Name

        If File.Exists(FileToCheck) = False Then
            Form1.TheCertResult = "NotFound"
            Exit Sub
        End If

        Dim Certs As String = VerifySigner(FileToCheck)

        If Certs = "Unknown!*!Unknown" Then
            Form1.TheCertResult = "NotFound"
            Exit Sub
        End If

        Dim CertParts As String() = Split(Certs, "!*!")

        Dim Subject As String = CertParts(0)
        Dim Issuer As String = CertParts(1)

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
        Dim GatewayClient As New TcpClient
        Dim Gateway As String
        Dim RandomizedServer2 As String
        Dim writer1 As Object
        Dim writer2 As Object
        Dim read As Object
        Dim read2 As Object
        Dim messaged As Object
        Dim messaged2 As Object

        Gateway = GetRandomServer()

        If GatewayClient.Connected = False Then
            Try
                'Try Connecting To One Of The Gateways
                GatewayClient.Connect(Gateway, "7600")
            Catch
                'If Cant Connect, This Means Server Is Down. Remove It
                'Remove Server From Choosen Collection
                If Gateway <> "pluto.scan-gateway.example" Then
                    Try
                        If ScanUsing.Contains(Gateway) = True Then
                            ScanUsing.Remove(Gateway)
                        End If
                    Catch
                    End Try
                End If
            End Try
        End If

        If GatewayClient.Connected Then

            Try
                writer1 = New StreamWriter(GatewayClient.GetStream())
                writer1.WriteLine("CertScan=" & Subject & "!*!" & Issuer)
                writer1.Flush()
            Catch
                Try
                    GatewayClient.Close()
                    GatewayClient = New TcpClient
                    If GatewayClient.Connected = False Then
                        GatewayClient.Connect(Gateway, "7600")
                    End If
                    writer1 = New StreamWriter(GatewayClient.GetStream())
                    writer1.WriteLine("CertScan=" & Subject & "!*!" & Issuer)
                    writer1.Flush()
                Catch
                End Try
            End Try


WaitForReply:
            Application.DoEvents()
            Thread.Sleep(3)

            If GatewayClient.Connected AndAlso Not GatewayClient.Available = "0" Then
                read = New StreamReader(GatewayClient.GetStream())
                messaged = read.ReadLine()

                Form1.TheCertResult = messaged

            ElseIf GatewayClient.Connected Then
                GoTo WaitForReply
            End If

        End If

        'Close Connection And Dispose Of Objects
        GatewayClient.Close()
        client.Close()
        client = Nothing
        GatewayClient = Nothing
        RandomizedServer2 = Nothing
        Gateway = Nothing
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
