Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' Updates against the update server stand-in, into an install folder of its own (one without
''' melledor.exe, so the restart after an install fails and the test process goes on).
''' </summary>
<TestFixture>
Public Class UpdatesTests
    Private ReadOnly Served As String = Path.Combine(Application.StartupPath, "servers", "updates")
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "upd" & Guid.NewGuid.ToString("N"))
    Private SavedDir As String
    Private SavedChannel As Runtime.Remoting.Channels.IChannel

    <SetUp>
    Public Sub UseOwnInstallFolder()
        StartTests.MainForm()
        Directory.CreateDirectory(Folder)
        SavedDir = Form1.InstallDirIS
        SavedChannel = Form1.channel
        Form1.InstallDirIS = Folder & "\"
        Form1.channel = Nothing
    End Sub

    <TearDown>
    Public Sub RestoreInstallFolder()
        Form1.InstallDirIS = SavedDir
        Form1.channel = SavedChannel
        StartTests.MainForm().WindowState = FormWindowState.Normal
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>As MainUpdateButton_Click does: the update runs on its own thread while this one waits.</summary>
    Private Shared Sub GetUpdates(ByVal Main As Form1)
        GetType(Form1).GetMethod("RunUpdateCheck", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Nothing)
    End Sub

    <Test>
    Public Sub NewVersionIsInstalledKeepingOldFileAndSameVersionIsLeftAlone()
        Dim Main As Form1 = StartTests.MainForm()
        Directory.CreateDirectory(Served)
        File.WriteAllText(Path.Combine(Served, "ver.dat"), "99.0.0.0" & vbCrLf)
        File.WriteAllText(Path.Combine(Served, "files.dat"), "Notes.txt" & vbCrLf)
        File.WriteAllText(Path.Combine(Served, "notes.txt"), "new")
        File.WriteAllText(Path.Combine(Folder, "Notes.txt"), "old")
        Dim Server As Process = StartTests.StartServers("updates", 7000)
        Dim DisposedOn As Threading.Thread = Nothing
        AddHandler Main.NotifierMain.Disposed, Sub() DisposedOn = Threading.Thread.CurrentThread
        Try
            GetUpdates(Main)
            Assert.AreSame(Threading.Thread.CurrentThread, DisposedOn, "the tray icon is disposed on the UI thread")
            Assert.AreEqual("new", File.ReadAllText(Path.Combine(Folder, "Notes.txt")))
            Assert.AreEqual("old", File.ReadAllText(Path.Combine(Folder, "Notes.txt_1")))
            Assert.IsFalse(Main.UpdateStatus.Visible)

            File.WriteAllText(Path.Combine(Served, "ver.dat"), Application.ProductVersion & vbCrLf)
            File.WriteAllText(Path.Combine(Served, "notes.txt"), "newer")
            GetUpdates(Main)
            Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "No updates available", ""), Main.CheckingCaption.Text)
            Assert.AreEqual("new", File.ReadAllText(Path.Combine(Folder, "Notes.txt")))
            For Each Shown As Form In Application.OpenForms
                Assert.IsFalse(Shown.InvokeRequired, "the ""MelleDor Updated"" balloon is shown on the UI thread, whose loop closes it")
            Next
        Finally
            Server.Kill()
            Server.WaitForExit()
            Directory.Delete(Served, True)
        End Try
    End Sub

    <Test>
    Public Sub WithNoConnectionNothingIsDownloadedAndStatusPanelShows()
        Dim Main As Form1 = StartTests.MainForm()
        Main.CheckingCaption.Text = "Checking"
        GetUpdates(Main)
        Assert.AreEqual("", Main.CheckingCaption.Text)
        Assert.IsTrue(Main.StatusPanel.Visible)
        Assert.IsFalse(File.Exists(Path.Combine(Folder, "Updates", "ver.dat")))
    End Sub
End Class
