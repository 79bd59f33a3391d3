Imports System.IO
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports DorroNex

''' <summary>
''' The whitelist jobs on the Advanced panel's grid, through Form1's own handlers; what the program
''' sends goes to the service's own request handler (MiddleManMOD), whose lists are checked.
''' </summary>
<TestFixture>
Public Class WhitelistTests
    Private Main As Form1
    Private SavedSend As IPC.Common.IMiddleman
    Private ReadOnly Saved As New Dictionary(Of String, Byte())
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "whitelist_tests")

    <OneTimeSetUp>
    Public Sub SetUpService()
        Main = StartTests.MainForm()
        For Each Name As String In {"bp_a.dat", "bp_bl.dat", "wl.dat"}
            Saved(Form1.InstallDirIS & Name) = If(File.Exists(Form1.InstallDirIS & Name), File.ReadAllBytes(Form1.InstallDirIS & Name), Nothing)
        Next
        SavedSend = Form1.MiddleManSend
        Form1.MiddleManSend = New MiddleManMOD
        Service1.InstallDirIS = Form1.InstallDirIS
    End Sub

    <OneTimeTearDown>
    Public Sub Restore()
        Form1.MiddleManSend = SavedSend
        For Each Saving In Saved
            If Saving.Value Is Nothing Then File.Delete(Saving.Key) Else File.WriteAllBytes(Saving.Key, Saving.Value)
        Next
        Main.LoadWhitelistGrid()
        Directory.Delete(Work, True)
    End Sub

    <SetUp>
    Public Sub SetUp()
        FreshInstall()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
    End Sub

    ''' <summary>As on a fresh install: no list files, no rules.</summary>
    Private Sub FreshInstall()
        For Each Name As String In Saved.Keys : File.Delete(Name) : Next
        Main.LoadWhitelistGrid()
    End Sub

    Private Sub Raise(ByVal Handler As String, ByVal e As EventArgs)
        GetType(Form1).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, New Object() {Main.WhitelistGrid, e})
    End Sub

    Private Shared Function Files(ByVal ParamArray Paths() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, Paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
    End Function

    Private Function MakeFile(ByVal Name As String, Optional ByVal Content As String = Nothing) As String
        Dim FileName As String = Path.Combine(Work, Name)
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        File.WriteAllText(FileName, If(Content, Guid.NewGuid.ToString))
        Return FileName
    End Function

    ''' <summary>A shortcut (Shell Link file) whose LinkInfo holds Target as its local base path.</summary>
    Private Shared Sub MakeShortcut(ByVal Link As String, ByVal Target As String)
        Dim Base() As Byte = Text.Encoding.Default.GetBytes(Target & ChrW(0))
        Dim Info As New MemoryStream, W As New BinaryWriter(Info)
        For Each Field As Integer In {&H1D + Base.Length, &H1C, 1, 0, &H1C, 0, &H1C + Base.Length} : W.Write(Field) : Next
        W.Write(Base) : W.Write(CByte(0))
        Dim Header(&H4B) As Byte
        Header(0) = &H4C : Header(&H14) = 2
        File.WriteAllBytes(Link, Header.Concat(Info.ToArray()).ToArray())
    End Sub

    Private Function Rules() As List(Of String)
        Return Enumerable.Range(1, Main.WhitelistGrid.Rows.Count - 1).Select(Function(R) CStr(Main.WhitelistGrid(R, 2))).ToList()
    End Function

    Private Shared Function Lines(ByVal Name As String) As String()
        Return If(File.Exists(Form1.InstallDirIS & Name), File.ReadAllLines(Form1.InstallDirIS & Name), New String() {})
    End Function

    ''' <summary>Sets a rule's action in the grid as the action column's drop-down does.</summary>
    Private Sub SetAction(ByVal Row As Integer, ByVal Action As String)
        Main.WhitelistGrid.Select(Row, 4, Row, 4, True)
        Main.WhitelistGrid(Row, 4) = Form1.LanguageConversionForImagePaths("System.String", Action, "")
        Raise("WhitelistGrid_AfterEdit", New RowColEventArgs(Row, 4))
    End Sub

    ''' <summary>Answers the next modal window (message box or file dialog) with a button, after typing FileName.</summary>
    Private Shared Sub Answer(ByVal Choice As String, Optional ByVal FileName As String = Nothing)
        Dim Waiting As New Timer With {.Interval = 200}
        AddHandler Waiting.Tick, Sub()
                                     Dim Dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.Modal)
                                     If Dialog Is Nothing Then Return
                                     Waiting.Dispose()
                                     If FileName IsNot Nothing Then Dialog.Controls.OfType(Of ComboBox).First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                                     Dialog.Controls.OfType(Of Button).First(Function(B) B.Text = Choice).PerformClick()
                                 End Sub
        Waiting.Start()
    End Sub

    <Test>
    Public Sub DropOfFileFolderAndShortcutAddsRulesAndServiceReloads()
        Dim Tool As String = MakeFile("tool.exe"), InFolder As String = MakeFile("app/bin/a.dll"), Target As String = MakeFile("linked/b.exe")
        MakeShortcut(Path.Combine(Work, "b.lnk"), Target)
        ' The drag enters the grid as Mono raises it for an X11 program, which offers one action
        ' (Copy): the drop is taken only if an allowed effect is set then.
        Dim Enter As New DragEventArgs(New DataObject(DataFormats.FileDrop, {Tool}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        GetType(Control).GetMethod("OnDragEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.WhitelistGrid, {Enter})
        Assert.AreEqual(DragDropEffects.Copy, Enter.Effect)

        Dim Progress As pbar.GaugeThisBar = GalveTro.My.MyProject.Forms.WhitelistAddStatus.WhiteProgress
        Raise("WhitelistGrid_DragDrop", Files(Tool, Path.Combine(Work, "app"), Path.Combine(Work, "b.lnk")))
        Assert.AreEqual(3, Progress.MaxValue)
        Assert.AreEqual(Progress.MaxValue, Progress.Value, "one step a file")
        Dim WlDat As New C1FlexGrid
        WlDat.LoadGrid(Form1.InstallDirIS & "wl.dat", FileFormatEnum.Binary, FileFlags.None)
        For Each Added As String In {Tool, InFolder, Target}
            Dim Hash As String = MD5_ver2.MD5File2(Added)
            Assert.Contains(Hash, Rules(), Added)
            Assert.Contains(Hash, Lines("bp_a.dat"))
            Assert.IsTrue(Enumerable.Range(1, WlDat.Rows.Count - 1).Any(Function(R) CStr(WlDat(R, 2)) = Hash))
            Assert.IsTrue(Service1.LearnedProcCollection.Contains(UCase(Hash)))
        Next
    End Sub

    <Test>
    Public Sub DropAddsAHashOnlyOnce()
        Dim First As String = MakeFile("one/a.exe", "same")
        MakeFile("two/copy.exe", "same")
        Raise("WhitelistGrid_DragDrop", Files(First))
        Raise("WhitelistGrid_DragDrop", Files(First, Path.Combine(Work, "two"), First))
        Dim Hash As String = MD5_ver2.MD5File2(First)
        Assert.AreEqual(1, Rules().Where(Function(H) H = Hash).Count)
        Assert.AreEqual(1, Lines("bp_a.dat").Count(Function(H) H = Hash))
    End Sub

    <Test>
    Public Sub FileScanPastItsTimeoutStaysUnknown()
        Dim Gateway As Net.Sockets.TcpListener = StartTests.SlowGateway(3000)
        Try
            Assert.AreEqual("Unknown", WhitelistScanFile.ScanSingleFile(MakeFile("slow.exe"), 1500, 5000000))
            Threading.Thread.Sleep(3000)
            Assert.AreEqual("Unknown", WhitelistScanFile.ThreatResultStr, "the verdict that came after the timeout")
        Finally
            Gateway.Stop()
        End Try
    End Sub

    <Test>
    Public Sub CancelStopsTheAdd()
        For Each Name As String In {"a", "b", "c", "d", "e", "f"} : MakeFile("many/" & Name & ".exe") : Next
        Dim Click As New Timer With {.Interval = 1}
        AddHandler Click.Tick, Sub()
                                   Click.Dispose()
                                   GetType(WhitelistAddStatus).GetMethod("CancelWhitelistAdd_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(GalveTro.My.MyProject.Forms.WhitelistAddStatus, New Object() {Nothing, EventArgs.Empty})
                               End Sub
        Click.Start()
        Raise("WhitelistGrid_DragDrop", Files(Path.Combine(Work, "many")))
        Assert.AreEqual(1, Rules().Count)
        Assert.AreEqual(1, Lines("bp_a.dat").Length)
    End Sub

    <Test>
    Public Sub DenyThenAllowMovesTheRuleBetweenTheServiceLists()
        Raise("WhitelistGrid_DragDrop", Files(MakeFile("tool.exe")))
        Dim Hash As String = Rules()(0)
        SetAction(1, "Deny")
        Assert.IsFalse(Lines("bp_a.dat").Contains(Hash))
        Assert.IsTrue(Service1.BlackProcCollection.Contains(UCase(Hash)))
        Assert.IsFalse(Service1.LearnedProcCollection.Contains(UCase(Hash)))
        Main.LoadWhitelistGrid()
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "Deny", ""), Main.WhitelistGrid(1, 4))

        SetAction(1, "Allow")
        Assert.IsTrue(Lines("bp_a.dat").Contains(Hash))
        Assert.IsTrue(Service1.LearnedProcCollection.Contains(UCase(Hash)))
        Assert.IsFalse(Service1.BlackProcCollection.Contains(UCase(Hash)))
    End Sub

    <Test>
    Public Sub RemoveAllEmptiesBothListsAndWlDat()
        Raise("WhitelistGrid_DragDrop", Files(MakeFile("a.exe"), MakeFile("b.exe")))
        Dim Hashes As List(Of String) = Rules()
        File.WriteAllLines(Form1.InstallDirIS & "bp_bl.dat", {Hashes(1)})
        SetAction(2, "Deny")
        Answer("OK")
        Raise("ClearAllItemsToolStripMenuItem_Click", EventArgs.Empty)
        Assert.AreEqual(1, Main.WhitelistGrid.Rows.Count)
        Assert.IsFalse(File.Exists(Form1.InstallDirIS & "wl.dat"))
        Assert.IsEmpty(Lines("bp_a.dat").Concat(Lines("bp_bl.dat")).Intersect(Hashes))
        Assert.IsFalse(Service1.LearnedProcCollection.Contains(UCase(Hashes(0))))
        Assert.IsFalse(Service1.BlackProcCollection.Contains(UCase(Hashes(1))))
    End Sub

    <Test>
    Public Sub ExportedRulesImportBackIntoAFreshInstall()
        Raise("WhitelistGrid_DragDrop", Files(MakeFile("a.exe"), MakeFile("b.exe")))
        SetAction(2, "Deny")
        Dim Hashes As List(Of String) = Rules()
        Answer("Save", Path.Combine(Work, "rules.dat"))
        Raise("ImportToolStripMenuItem_Click", EventArgs.Empty)
        FreshInstall()

        Answer("Open", Path.Combine(Work, "rules.dat"))
        Raise("ImportRules_Click", EventArgs.Empty)
        CollectionAssert.AreEquivalent(Hashes, Rules())
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "Deny", ""), Main.WhitelistGrid(2, 4))
        Assert.AreEqual({Hashes(0)}, Lines("bp_a.dat").Intersect(Hashes).ToArray())
        Assert.AreEqual({Hashes(1)}, Lines("bp_bl.dat").Intersect(Hashes).ToArray())
        Assert.IsTrue(Service1.LearnedProcCollection.Contains(UCase(Hashes(0))))
        Assert.IsTrue(Service1.BlackProcCollection.Contains(UCase(Hashes(1))))
    End Sub
End Class
