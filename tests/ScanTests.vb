Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading.Tasks

''' <summary>
''' Scans against the scan gateway stand-in: a folder scan finds the file on its bad list, and
''' clean-up quarantines it where the history's restore finds it; every upload to one gateway
''' finishes, however often (each closes its response, or the connections run out).
''' </summary>
<TestFixture>
Public Class ScanTests
    Private Gateway As Process
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "scan" & Guid.NewGuid.ToString("N"))
    Private ReadOnly ListFile As String = Path.Combine(Application.StartupPath, "servers", "scangate.dat")
    Private ReadOnly Bad As String = Path.Combine(Folder, "bad.js")

    <OneTimeSetUp>
    Public Sub StartGateway()
        Directory.CreateDirectory(Folder)
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Quarantine"))
        File.WriteAllText(Bad, "bad " & Folder)
        File.WriteAllText(Path.Combine(Folder, "clean.txt"), "clean " & Folder)
        File.WriteAllText(ListFile, MD5_ver2.MD5File2(Bad) & " 6" & vbLf)
        Gateway = StartTests.StartServers("scangate", 7600, 7601)
    End Sub

    <OneTimeTearDown>
    Public Sub StopGateway()
        Gateway.Kill()
        Gateway.WaitForExit()
        File.Delete(ListFile)
        Directory.Delete(Folder, True)
    End Sub

    Friend Shared Sub Raise(ByVal Main As Form1, ByVal Handler As String)
        GetType(Form1).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Main, New Object() {Main, EventArgs.Empty})
    End Sub

    <Test>
    Public Sub FolderScanFindsBadFileAndCleanupQuarantinesWhereRestoreFindsIt()
        Dim Main As Form1 = StartTests.MainForm()
        Form1.ScanTheseFolders = Folder
        Main.FolderScanOnDemand()
        Assert.AreEqual(1, Form1.ThreatsArray.Count)
        Assert.AreEqual("Virus!*!Remove!*!bad.js!*!" & Folder & "!*!6", Form1.ThreatsArray.GetKey(0))
        ' A running threat is found whatever the case of its path.
        Using Running As Process = Process.Start("sleep", "30")
            Assert.IsTrue(Main.IsProcessAlive(Running.MainModule.FileName))
            Running.Kill()
        End Using

        Main.ThreatGrid(1, 1) = "Quarantine"
        GetType(Form1).GetMethod("ThreatGrid_AfterEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, New Object() {Main.ThreatGrid, New C1.Win.C1FlexGrid.RowColEventArgs(1, 1)})
        Raise(Main, "CleanupButton_Click")
        Assert.IsFalse(File.Exists(Bad))
        Assert.IsTrue(File.Exists(Form1.InstallDirIS & "Quar.dat"))
        Assert.IsTrue(File.Exists(Form1.InstallDirIS & "Detected.dat"))

        Main.QuarantinedGrid.Select(Main.QuarantinedGrid.Rows.Count - 1, 0, Main.QuarantinedGrid.Rows.Count - 1, 0, False)
        ' A restore onto a file that is there again keeps the row, for one item and for all.
        File.WriteAllText(Bad, "new")
        Dim Rows As Integer = Main.QuarantinedGrid.Rows.Count
        Raise(Main, "RestoreAllQuarantinedItemsToolStripMenuItem_Click")
        Raise(Main, "RestoreItemToolStripMenuItem_Click")
        Assert.AreEqual(Rows, Main.QuarantinedGrid.Rows.Count)
        File.Delete(Bad)
        Raise(Main, "RestoreItemToolStripMenuItem_Click")
        Assert.IsTrue(File.Exists(Bad))
        File.Delete(Form1.InstallDirIS & "Quar.dat")
        File.Delete(Form1.InstallDirIS & "Detected.dat")
    End Sub

    <Test>
    Public Sub EachUploadToOneGatewayFinishesHoweverOften()
        Dim Url As String = "http://gw1.example:7601/newuppoint.aspx"
        Dim File As String = Path.Combine(Folder, "clean.txt")
        Dim Main As Form1 = StartTests.MainForm()
        Form1.StopScan = False ' as while a scan runs; a stopped scan sends nothing
        Dim Uploads As New Dictionary(Of String, Func(Of String)) From {
            {"scan", Function() Form1.UploadFileEx(File, Url, "file", "up1.txt", False)},
            {"install lookup", Function() ApprovalForm.UploadFileEx(File, Url, "file", "up2.txt")},
            {"file lookup", Function() WhitelistScanFile.UploadFileExProgress(File, Url, "file", "up3.txt", False)},
            {"single file check", Function() Main.UploadFileExProgress(File, Url, "file", "up4.txt", False)}}
        For Each Upload In Uploads
            For Attempt As Integer = 1 To 3
                Dim Sending As Task(Of String) = Task.Run(Upload.Value)
                Assert.IsTrue(Sending.Wait(10000) AndAlso CBool(Sending.Result), Upload.Key & " upload " & Attempt)
            Next
        Next
    End Sub

    <Test>
    Public Sub SpanishScanWithAnUnknownFileEndsComplete()
        Dim Main As Form1 = StartTests.MainForm()
        Form1.ScanTheseFolders = Path.Combine(Folder, "unknown")
        Directory.CreateDirectory(Form1.ScanTheseFolders)
        File.WriteAllText(Path.Combine(Form1.ScanTheseFolders, "new.exe"), Guid.NewGuid.ToString)
        Form1.Language = "es-ES"
        Try
            Main.FolderScanOnDemand()
            Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "Scan Complete", ""), Main.TheStatus.Text)
            Assert.AreEqual(0, Main.ThreatCount, "an unknown file is no threat")
        Finally
            Form1.Language = ""
        End Try
    End Sub
End Class

''' <summary>
''' Scans with no gateway: the scheduled scan starts the type ScanScheduler saved at its time, and
''' a scan says there is no connection instead of hanging.
''' </summary>
<TestFixture>
Public Class ScanOfflineTests
    ''' <summary>Runs Action, closing each message box it shows; returns how many it showed.</summary>
    Private Shared Function Dismissing(ByVal Action As Action) As Integer
        Dim Shown As Integer
        Using Closer As New Timer With {.Interval = 200}
            AddHandler Closer.Tick, Sub()
                                        For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList()
                                            Box.Close()
                                            Shown += 1
                                        Next
                                    End Sub
            Closer.Start()
            Action()
        End Using
        Return Shown
    End Function

    <Test>
    Public Sub ScheduledScanStartsSavedTypeAtItsTime()
        Assert.AreEqual("01:00", TimeConvert.ConvertTime("1 AM"))
        Assert.AreEqual("14:30", TimeConvert.ConvertTime("2:30 PM"))
        Dim Main As Form1 = StartTests.MainForm()
        Dim Settings As New Form1.IniFile(Form1.InstallDirIS & "Settings.ini")
        For Each Entry As String() In {({"Enabled", "True"}), ({"Type", "Complete Scan"}), ({"Repeat", "Daily"}), ({"Last", ""}), ({"Time", Format(Now, "h:mm tt")})}
            Settings.WriteString("Schedule", Entry(0), Entry(1))
        Next
        Dismissing(Sub() ScanTests.Raise(Main, "IsScanTime_Tick"))
        Settings.WriteString("Schedule", "Enabled", "False")
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "Complete Scan Process", ""), Main.TheScanTypeLabel.Text)
        Assert.AreNotEqual("", Settings.GetString("Schedule", "Last", ""))
    End Sub

    <Test>
    Public Sub ScanWithoutGatewaySaysNoConnection()
        Dim Main As Form1 = StartTests.MainForm()
        Assert.AreEqual(1, Dismissing(Sub() Main.QuickScanButton_Click(Main, Nothing)))
        Assert.IsTrue(Form1.StopScan)
        Assert.IsFalse(Form1.ScanIsRunning)
    End Sub
End Class
