Imports System.IO
Imports C1.Win.C1FlexGrid

''' <summary>
''' The program's start: the main form as MyApplication makes it, and the grids' data files.
''' </summary>
<TestFixture>
Public Class StartTests
    ''' <summary>
    ''' Shows the default Form1 as OnCreateMainForm does, once for every test of this assembly.
    ''' </summary>
    Public Shared Function MainForm() As Form1
        Dim Main As Form1 = GalveTro.My.MyProject.Forms.Form1
        If Not Main.Visible Then
            Main.Show()
            Application.DoEvents()
        End If
        Return Main
    End Function

    ''' <summary>
    ''' Starts the server stand-ins named in Servers and waits until each of Ports answers.
    ''' </summary>
    Public Shared Function StartServers(ByVal Servers As String, ByVal ParamArray Ports() As Integer) As Process
        Dim Started As Process = Process.Start(New ProcessStartInfo("mono", "servers/stub-servers.exe " & Servers) With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False})
        For Each Port As Integer In Ports
            For Try1 As Integer = 1 To 100
                Try
                    Using Probe As New Net.Sockets.TcpClient("127.0.0.1", Port)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        Next
        Return Started
    End Function

    ''' <summary>
    ''' A scan gateway on port 7600 that answers "Alive" with "Yes" at once, and any other request
    ''' with "6" after Delay ms (Threading.Timeout.Infinite: never). Stop the listener to end it.
    ''' </summary>
    Public Shared Function SlowGateway(ByVal Delay As Integer) As Net.Sockets.TcpListener
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 7600)
        Listener.Server.SetSocketOption(Net.Sockets.SocketOptionLevel.Socket, Net.Sockets.SocketOptionName.ReuseAddress, True)
        Listener.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Do
                                         Dim Client As Net.Sockets.TcpClient = Listener.AcceptTcpClient()
                                         Threading.Tasks.Task.Run(Sub()
                                                                      Using Client
                                                                          Dim Writer As New StreamWriter(Client.GetStream()) With {.AutoFlush = True}
                                                                          If New StreamReader(Client.GetStream()).ReadLine() = "Alive" Then Writer.WriteLine("Yes") : Return
                                                                          Threading.Thread.Sleep(Delay)
                                                                          Writer.WriteLine("6")
                                                                      End Using
                                                                  End Sub)
                                     Loop
                                 End Sub)
        Return Listener
    End Function

    <Test>
    Public Sub StartSetsInstallFolderAndBuildsSettingsGrid()
        Dim Main As Form1 = MainForm()
        Assert.AreEqual(Application.StartupPath & "\", Form1.InstallDirIS)
        Assert.IsNotEmpty(Form1.TheIPCName)
        ' Header and setting rows 0-18 of BuildSetupGrid.
        Assert.AreEqual(19, Main.SetupGrid.Rows.Count)
        Assert.AreEqual("English", CStr(Main.SetupGrid(4, 1)))
    End Sub

    <Test>
    Public Sub WhitelistRowIsSavedToWlDatAndLoadsBack()
        Dim Main As Form1 = MainForm()
        ' The install folder's own rules come back afterwards.
        Dim WlDat As String = Form1.InstallDirIS & "wl.dat", Saved() As Byte = If(File.Exists(WlDat), File.ReadAllBytes(WlDat), Nothing)
        Try
            Dim Hash As String = Guid.NewGuid.ToString("N").ToUpper
            AddToWhitelistGrid.WriteToWhitelistGrid("tool.exe", "C:\Tools\tool.exe", Hash, True, "Allow")
            Dim Loaded As New C1FlexGrid
            Loaded.LoadGrid(WlDat, FileFormatEnum.Binary, FileFlags.None)
            Dim Last As Integer = Loaded.Rows.Count - 1
            Assert.AreEqual("tool.exe", Loaded(Last, 0))
            Assert.AreEqual(Hash, Loaded(Last, 2))
            Assert.AreEqual("Allow", Loaded(Last, 4))
        Finally
            If Saved Is Nothing Then File.Delete(WlDat) Else File.WriteAllBytes(WlDat, Saved)
            Main.LoadWhitelistGrid()
        End Try
    End Sub
End Class
