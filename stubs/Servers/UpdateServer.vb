' Stands in for the vendor's update server (updates.example, HTTP 7000) and the connectivity probe
' (www.vendor-site.example, HTTP 80). It serves the files of the folder "updates" beside this program,
' names matched without case: ver.dat (first line: the version offered, "a.b.c.d"), files.dat (one
' file name per line, as it lands in the install folder) and each file named there.
Imports System.IO
Imports System.Net

Module UpdateServer
    Private ReadOnly Folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "updates")

    Sub Start()
        Directory.CreateDirectory(Folder)
        Servers.Listen(AddressOf Serve, "http://*:7000/", "http://www.vendor-site.example:80/")
    End Sub

    Private Sub Serve(ByVal State As Object)
        Dim Context As HttpListenerContext = CType(State, HttpListenerContext)
        Using Response As HttpListenerResponse = Context.Response
            Try
                If Context.Request.Url.Port = 80 Then
                    Response.StatusCode = 200
                    Return
                End If
                Dim Name As String = Uri.UnescapeDataString(Context.Request.Url.AbsolutePath.TrimStart("/"c))
                Dim Found As String = Nothing
                For Each Candidate As String In Directory.GetFiles(Folder)
                    If String.Equals(Path.GetFileName(Candidate), Name, StringComparison.OrdinalIgnoreCase) Then Found = Candidate
                Next
                If Found Is Nothing Then
                    Response.StatusCode = 404
                    Return
                End If
                Dim Data() As Byte = File.ReadAllBytes(Found)
                Response.ContentLength64 = Data.Length
                Response.OutputStream.Write(Data, 0, Data.Length)
            Catch ex As Exception
                Response.StatusCode = 500
            End Try
        End Using
    End Sub
End Module
