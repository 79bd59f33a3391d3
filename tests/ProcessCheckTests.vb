Imports System.IO
Imports DorroNex

''' <summary>
''' The service's check of each program start, as the hook hands it over: a launch record posted to
''' the request queue that the service opened, through TheRealCallback and OwnThread, answered by
''' the queue it opens (allowed or denied). Paths are upper case, as the service makes them.
''' </summary>
<TestFixture>
Public Class ProcessCheckTests
    Private Const Folder As String = "/HOOKTESTS/"
    Private Check As Service1
    Private Program As String

    <OneTimeSetUp>
    Public Sub OpenRequestQueue()
        StartTests.MainForm()
        Directory.CreateDirectory(Folder)
        Check = New Service1
        Service1.InstallDirIS = Folder
        ImportedFunctions.CreateIPC("CheckRequest" & vbNullChar, AddressOf Check.TheRealCallback)
    End Sub

    <OneTimeTearDown>
    Public Sub CloseRequestQueue()
        ImportedFunctions.DestroyIPC("CheckRequest")
        Directory.Delete(Folder, True)
    End Sub

    <SetUp>
    Public Sub NewProgram()
        Program = Folder & "APP" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper & ".EXE"
        File.WriteAllText(Program, Program)
        Service1.BlackProcCollection.Clear()
        Service1.LearnedProcCollection.Clear()
        Service1.MiddleManRec = New MiddleMan
    End Sub

    Private Function Launch(ByVal Mode As String, Optional ByVal Target As String = Nothing, Optional ByVal Parent As String = "/BIN/BASH") As String
        Service1.CurrentMode = Mode
        Return ImportedFunctions.PostLaunchRequest(Parent, If(Target, Program), "", 20000)
    End Function

    <Test>
    Public Sub LockdownDeniesAnUnknownProgramAndCountsIt()
        ' The service counts after it answers; the next launch waits until it has.
        Launch("Stopped")
        Dim Blocked As Long = Service1.BlockedProcsNum
        Assert.AreEqual("denied", Launch("Lockdown"))
        Launch("Stopped")
        Assert.AreEqual(Blocked + 1, Service1.BlockedProcsNum)
    End Sub

    <Test>
    Public Sub LearnedProgramIsAllowedAndBlacklistedOneDenied()
        Dim Hash As String = MD5_ver2.MD5File2(Program)
        Service1.LearnedProcCollection.Add(Hash, Hash)
        Assert.AreEqual("allowed", Launch("Lockdown"))
        Service1.BlackProcCollection.Add(Hash, Hash)
        Assert.AreEqual("denied", Launch("Lockdown"), "the blacklist comes before the learned list")
    End Sub

    <Test>
    Public Sub DiscoveryAllowsAndLearnsIntoBpADat()
        Assert.AreEqual("allowed", Launch("Discovery"))
        Assert.Contains(MD5_ver2.MD5File2(Program), File.ReadAllLines(Folder & "bp_a.dat"))
    End Sub

    <Test>
    Public Sub InstallModeAllowsAndReportsTheInstalledProgram()
        Assert.AreEqual("allowed", Launch("Install"))
        ' The program judges it as right after a start: no scan has filled the gateway list.
        Dim Main As Form1 = StartTests.MainForm()
        Dim Gateway As Process = StartTests.StartServers("scangate", 7600)
        Form1.ScanGateways.Clear()
        Form1.InstallDirIS = Folder
        Dim Judge As ApprovalForm = GalveTro.My.MyProject.Forms.ApprovalForm
        Try
            GetType(ApprovalForm).GetMethod("AddItems_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Judge, {Judge, EventArgs.Empty})
            Dim Last As Integer = Main.WhitelistGrid.Rows.Count - 1, Hash As String = MD5_ver2.MD5File2(Program)
            Assert.AreEqual(Hash, Main.WhitelistGrid(Last, 2))
            Assert.AreEqual("Allow", Main.WhitelistGrid(Last, 4))
            Assert.Contains(Hash, File.ReadAllLines(Folder & "bp_a.dat"))

            ' The form closes when the installer has ended, also after a tick with no installer path.
            Judge.Show()
            Dim ParentDied As Reflection.MethodInfo = GetType(ApprovalForm).GetMethod("ParentDied_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            MiddleMan.AskLastInstallerPath = ""
            ParentDied.Invoke(Judge, {Judge, EventArgs.Empty})
            MiddleMan.AskLastInstallerPath = Program
            MiddleMan.AskInstallLaunchedPID = Process.Start("true")
            MiddleMan.AskInstallLaunchedPID.WaitForExit()
            ParentDied.Invoke(Judge, {Judge, EventArgs.Empty})
            Assert.IsFalse(Judge.Visible)
        Finally
            Gateway.Kill()
            Judge.Dispose()
            Form1.InstallDirIS = Application.StartupPath & "\"
            Main.LoadWhitelistGrid()
        End Try
    End Sub

    <Test>
    Public Sub SilentGatewayLeavesTheInstallerUnknownAfterAMinute()
        Dim Gateway As Net.Sockets.TcpListener = StartTests.SlowGateway(Threading.Timeout.Infinite)
        Form1.ScanGateways.Clear()
        Form1.ScanGateways.Add("mercury.scangate.example", "mercury.scangate.example")
        Dim Judge As New ApprovalForm
        Dim Lookup As New Threading.Thread(Sub() GetType(ApprovalForm).GetMethod("LookupInstallItem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Judge, Nothing))
        Lookup.Name = MD5_ver2.MD5File2(Program) & "!*!" & Program
        Try
            Lookup.Start()
            Assert.IsTrue(Lookup.Join(90000), "the lookup ends")
            Assert.AreEqual("Unknown", Judge.InstallResult)
        Finally
            Gateway.Stop()
            Judge.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub CommandShellFromTheBrowserIsDeniedAndTheServiceGoesOn()
        Dim Shell As String = Folder & "CMD.EXE"
        File.WriteAllText(Shell, Shell)
        Assert.AreEqual("denied", Launch("Discovery", Shell, Folder & "IEXPLORE.EXE"))
        Assert.AreEqual("allowed", Launch("Discovery"))
    End Sub

    <Test>
    Public Sub StoppedAllowsEvenABlacklistedProgram()
        Dim Hash As String = MD5_ver2.MD5File2(Program)
        Service1.BlackProcCollection.Add(Hash, Hash)
        Assert.AreEqual("allowed", Launch("Stopped"))
    End Sub

    <Test>
    Public Sub InstallerNameAsksTheProgram()
        Dim Setup As String = Folder & "SETUP" & Path.GetFileName(Program)
        File.Copy(Program, Setup)
        MiddleMan.AskInstallVar = False
        Launch("Lockdown", Setup)
        Assert.IsTrue(MiddleMan.AskInstallVar)
        Assert.AreEqual(Setup, MiddleMan.AskLastInstallerPath)
    End Sub
End Class
