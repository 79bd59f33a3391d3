Imports System.IO
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Threading
Imports DorroNex

''' <summary>
''' The program and its service over IPC: the service (bp.exe under mono-service) answers the
''' program's requests and follows its commands; the program shows what the service reports.
''' </summary>
<TestFixture>
Public Class IPCTests
    Private Service As Process
    Private ReadOnly Saved As New Dictionary(Of String, Byte())

    <OneTimeSetUp>
    Public Sub StartService()
        For Each Name As String In {"Settings.ini", "bp_a.dat", "bp_bl.dat"}
            Dim FileName As String = Path.Combine(Application.StartupPath, Name)
            Saved(FileName) = If(File.Exists(FileName), File.ReadAllBytes(FileName), Nothing)
        Next
        File.Delete("/tmp/bp_tests.lock")
        Service = Process.Start(New ProcessStartInfo("mono", "mono-service.exe -l:/tmp/bp_tests.lock bp.exe") With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False})
    End Sub

    <OneTimeTearDown>
    Public Sub StopService()
        Process.Start("kill", Service.Id.ToString).WaitForExit()
        If Not Service.WaitForExit(10000) Then Service.Kill()
        For Each Saving In Saved
            If Saving.Value Is Nothing Then File.Delete(Saving.Key) Else File.WriteAllBytes(Saving.Key, Saving.Value)
        Next
    End Sub

    ''' <summary>Runs Action without NUnit's context in the call context, which remoting would send along.</summary>
    Private Shared Sub Unwatched(ByVal Action As Action)
        Dim Context As Object = CallContext.GetData("NUnit.Framework.TestExecutionContext")
        CallContext.FreeNamedDataSlot("NUnit.Framework.TestExecutionContext")
        Try
            Action()
        Finally
            CallContext.SetData("NUnit.Framework.TestExecutionContext", Context)
        End Try
    End Sub

    ''' <summary>Calls one of Form1's own event handlers, as its control or timer does.</summary>
    Private Shared Sub Raise(ByVal Main As Form1, ByVal Handler As String)
        Unwatched(Sub() GetType(Form1).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Main, New Object() {Main, EventArgs.Empty}))
    End Sub

    ''' <summary>One CheckService tick, with the last answers cleared, so what it shows is the service's.</summary>
    Private Shared Sub CheckService(ByVal Main As Form1)
        Form1.ModeIn = Nothing
        Raise(Main, "CheckService_Tick")
    End Sub

    <Test>
    Public Sub StatusPanelFollowsSwitchesAndModeInTheService()
        Dim Main As Form1 = StartTests.MainForm()
        Raise(Main, "CheckIPC_Tick")
        Dim Waited As Integer = 0
        Do Until Form1.IsInjected Or Waited > 300
            Thread.Sleep(100)
            Waited += 1
            CheckService(Main)
        Loop
        Assert.IsTrue(Form1.IsInjected, "no answer from the service")
        Dim Unprotected As String = Form1.LanguageConversionForImagePaths("System.String", "UNPROTECTED", "")

        Unwatched(AddressOf Main.DisableProtection)
        CheckService(Main)
        Assert.AreEqual("Disabled", Form1.ModeIn)
        Assert.AreEqual(Unprotected, Main.ProtectionText.Text)

        Unwatched(Sub() Main.EnableProtection())
        CheckService(Main)
        Assert.AreEqual("Lockdown", Form1.ModeIn)
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "SECURE", ""), Main.ProtectionText.Text)
    End Sub

    <Test>
    Public Sub ServiceChangesItsListsAndCountsThem()
        Form1.TheIPCName = If(Form1.TheIPCName, "test")
        Service1.InstallDirIS = Application.StartupPath & "\"
        Dim Handler As New MiddleManMOD
        Dim Hash As String = Guid.NewGuid.ToString("N")
        Handler.SetText(Form1.TheIPCName & "|BlacklistItem=" & Hash & "|tool.exe")
        Assert.IsTrue(Service1.BlackProcCollection.Contains(UCase(Hash)))
        Handler.SetText(Form1.TheIPCName & "|WhitelistItem=" & Hash)
        Assert.IsFalse(Service1.BlackProcCollection.Contains(UCase(Hash)))
        Assert.IsTrue(Service1.LearnedProcCollection.Contains(UCase(Hash)))
        Assert.AreEqual(Form1.TheIPCName, Service1.TheIPCPipe)
        Handler.SetText(Form1.TheIPCName & "|ModeChange=Install")
        Assert.AreEqual("Install", Service1.CurrentMode)

        File.WriteAllLines(Service1.InstallDirIS & "bp_a.dat", {"aa11", "bb22"})
        Handler.SetText(Form1.TheIPCName & "|ReloadW")
        Handler.SetText(Form1.TheIPCName & "|GetLearnedBlockedNum")
        Assert.AreEqual(2, Service1.LearnedProcsNum)
        Assert.IsTrue(Service1.LearnedProcCollection.Contains("BB22"))
    End Sub

    <Test>
    Public Sub BlockedMessageFromServiceShowsFilledNotice()
        Dim Main As Form1 = StartTests.MainForm()
        Raise(Main, "CheckIPC_Tick")
        Dim Program As String = Application.StartupPath & "/bp.exe"
        Service1.AllPipes.Clear()
        Service1.AllPipes.Add(Form1.TheIPCName)
        Unwatched(Sub() Service1.SendMessage("", "SessionID=1!*!Blocked " & Program & vbCrLf & "ABC123" & vbCrLf & """" & Program & """ -x" & vbCrLf & "none" & vbCrLf & "gw"))
        Raise(Main, "CheckIPC_Tick")
        Dim Notice As BlockedItemForm = GalveTro.My.MyProject.Forms.BlockedItemForm
        Assert.IsTrue(Notice.Visible)
        Assert.AreEqual(Program, Notice.LocationHolder.Text)
        Assert.AreEqual("ABC123", Notice.HashHolder.Text)
        Assert.AreEqual("Application Blocked", Notice.NotifiedHappened.Text)
        Assert.IsTrue(Notice.AllowAppNotify.Visible And Notice.RiskLabel.Visible)
        Notice.Close()
    End Sub

    <Test>
    Public Sub NoServiceLeavesProgramUnprotected()
        Dim Main As Form1 = StartTests.MainForm()
        Dim Linked As IPC.Common.IMiddleman = Form1.MiddleManSend
        Form1.MiddleManSend = CType(Activator.GetObject(GetType(IPC.Common.IMiddleman), "ipc://nobody_serves_this/MiddleMan.rem"), IPC.Common.IMiddleman)
        Form1.IsInjected = False
        Try
            CheckService(Main)
        Finally
            Form1.MiddleManSend = Linked
        End Try
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "UNPROTECTED", ""), Main.ProtectionText.Text)
    End Sub
End Class
