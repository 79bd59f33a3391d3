' Stands in for the vendor's licence portal (ops.licensing-portal.example, HTTP 80,
' /portal/phpscripts/*.php, form posts from KeySystem.vb). It always refuses: no e-mail is known,
' no account is created or logged in, the trial is used up, every key is invalid. The server date
' is this machine's date.
Imports System.Net
Imports System.Text

Module LicencePortal
    Sub Start()
        Servers.Listen(AddressOf Answer, "http://ops.licensing-portal.example:80/portal/phpscripts/")
    End Sub

    Private Sub Answer(ByVal State As Object)
        Dim Context As HttpListenerContext = CType(State, HttpListenerContext)
        Using Response As HttpListenerResponse = Context.Response
            Dim Reply As String = Nothing
            Select Case LCase(IO.Path.GetFileName(Context.Request.Url.AbsolutePath))
                Case "doesemailaddressexist.php" : Reply = "False"
                Case "createuser.php", "login.php", "forgotpassword.php" : Reply = "No"
                Case "starttrial.php" : Reply = "EXPIRED"
                Case "activatekey.php", "checkkey.php" : Reply = "invalid key"
                Case "getcurrentdateandtimeonserver.php" : Reply = Now.ToString("yyyy-MM-dd HH:mm:ss")
            End Select
            If Reply Is Nothing Then
                Response.StatusCode = 404
                Return
            End If
            Dim Data() As Byte = Encoding.ASCII.GetBytes(Reply)
            Response.ContentLength64 = Data.Length
            Response.OutputStream.Write(Data, 0, Data.Length)
        End Using
    End Sub
End Module
