Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Settings survive a restart: the settings grid saved to Settings.ini and loaded again, the
''' English/Spanish switch, the password kept in the registry and asked for by EnterPassword,
''' and the INI functions under them.
''' </summary>
<TestFixture>
Public Class SettingsTests
    Private ReadOnly Ini As String = Path.Combine(Application.StartupPath, "Settings.ini")
    Private Saved As Byte()

    <OneTimeSetUp>
    Public Sub SaveSettings()
        Saved = If(File.Exists(Ini), File.ReadAllBytes(Ini), Nothing)
    End Sub

    <OneTimeTearDown>
    Public Sub RestoreSettings()
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\MelleDor Security", False)
        If Saved Is Nothing Then File.Delete(Ini) Else File.WriteAllBytes(Ini, Saved)
        StartTests.MainForm().LoadAllSettings()
    End Sub

    ''' <summary>Calls a private event handler of Form, as its control does.</summary>
    Private Shared Sub Raise(ByVal Form As Object, ByVal Handler As String, ByVal Sender As Object, ByVal e As EventArgs)
        Form.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Form, New Object() {Sender, e})
    End Sub

    ''' <summary>A change in the grid as the user makes it: the cell changes, then the mouse button comes up.</summary>
    Private Shared Sub Change(ByVal Main As Form1, ByVal Row As Integer, ByVal Value As Object)
        Main.SetupGrid(Row, 1) = Value
        Raise(Main, "SetupGrid_MouseUp", Main.SetupGrid, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    <Test>
    Public Sub IniFileRules()
        Dim Name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".ini")
        Dim MyIni As New Form1.IniFile(Name)
        Assert.AreEqual("none", MyIni.GetString("General", "Tamper", "none"))
        Assert.AreEqual(7, MyIni.GetInteger("General", "Tamper", 7))
        MyIni.WriteString("General", "Tamper", "1")
        MyIni.WriteInteger("Home", "Quar", 12)
        Assert.IsTrue(File.Exists(Name))
        Assert.IsTrue(New WriteReadKey.IniFile(Name).GetString("general", "TAMPER", "") = "1")
        Assert.IsTrue(New ApprovalForm.IniFile(Name).GetBoolean("General", "Tamper", False))
        Assert.AreEqual(12, New DorroNex.Service1.IniFile(Name).GetInteger("Home", "Quar", 0))
        MyIni.WriteString("General", "Tamper", Nothing)
        Assert.AreEqual("none", MyIni.GetString("General", "Tamper", "none"))
        Assert.IsFalse(File.ReadAllText(Name).Contains("Tamper"))
        File.Delete(Name)
    End Sub

    <Test>
    Public Sub SettingsGridIsSavedAndLoadedAtStart()
        Dim Main As Form1 = StartTests.MainForm()
        Change(Main, 3, False)
        Change(Main, 16, False)
        Change(Main, 18, "15 Seconds")
        Dim Scanned As String = Now.ToString
        Call New Form1.IniFile(Application.StartupPath & "\Settings.ini").WriteString("LastScan", "Date", Scanned)
        Main.SetupGrid(3, 1) = True : Main.SetupGrid(16, 1) = True : Main.SetupGrid(18, 1) = "45 Seconds"
        Main.LoadAllSettings()
        Assert.AreEqual("False", CStr(Main.SetupGrid(3, 1)))
        Assert.IsFalse(Main.SetupGrid.Rows(17).Visible)
        Assert.AreEqual(15000, Main.HideNF.Interval)
        Assert.AreEqual(Scanned, Main.LastScanText.Text)
        Assert.AreEqual(CStr(Main.SetupGrid(12, 1)), CStr(Main.SetupGrid(8, 1)))
    End Sub

    <Test>
    Public Sub LanguageRowSwitchesToSpanishAndBack()
        Dim Main As Form1 = StartTests.MainForm()
        Main.SetupGrid.Select(4, 1, 4, 1, True)
        Raise(Main, "SetupGrid_Click", Main.SetupGrid, EventArgs.Empty)
        Assert.IsTrue(Main.CheckLanguage.Enabled)
        ' Its next tick would restart the program, which here is the test run.
        Main.CheckLanguage.Enabled = False
        Change(Main, 4, "Spanish (LA)")
        Main.LoadAllSettings()
        Assert.AreEqual("es-ES", Form1.Language)
        Assert.AreEqual("Ejecutables", CStr(Main.SetupGrid(1, 1)))
        Change(Main, 1, "Todo")
        Main.LoadAllSettings()
        Assert.AreEqual("Todo", CStr(Main.SetupGrid(1, 1)))
        Change(Main, 1, "Ejecutables")
        Change(Main, 4, "English")
        Main.LoadAllSettings()
        Assert.AreEqual("", Form1.Language)
        Assert.AreEqual("Executables", CStr(Main.SetupGrid(1, 1)))
    End Sub

    ''' <summary>Runs Asking and, while it waits for EnterPassword, types each answer and clicks OK, then closes the prompt.</summary>
    Private Shared Function Answering(ByVal Asking As Action, ByVal ParamArray Answers As String()) As Integer
        Dim Prompt As EnterPassword = GalveTro.My.MyProject.Forms.EnterPassword
        Dim Tries As Integer = 0
        Using Typist As New Timer With {.Interval = 50}
            AddHandler Typist.Tick, Sub()
                                        If Not Prompt.Visible Then Return
                                        If Tries = Answers.Length Then Typist.Stop() : Raise(Prompt, "Label3_Click", Prompt, EventArgs.Empty) : Return
                                        Prompt.ConfirmPassword.Text = Answers(Tries)
                                        Tries += 1
                                        Raise(Prompt, "OK_Click", Prompt.OK, EventArgs.Empty)
                                    End Sub
            Typist.Start()
            Asking()
        End Using
        Return Tries
    End Function

    <Test>
    Public Sub PasswordIsConfiguredThenAskedForAndWrongOrEmptyRefused()
        Dim Main As Form1 = StartTests.MainForm()
        Dim Config As ConfigurePassword = GalveTro.My.MyProject.Forms.ConfigurePassword
        Main.SetupGrid.Select(12, 2, 12, 2, True)
        Raise(Main, "SetupGrid_Click", Main.SetupGrid, EventArgs.Empty)
        Assert.IsTrue(Config.Visible)
        Config.Password.Text = "s3cret" : Config.ConfirmPassword.Text = "s3cret"
        Raise(Config, "OK_Click", Config.OK, EventArgs.Empty)
        Assert.IsTrue(IsPassEnabled.IsPasswordEnabled())
        Main.LoadAllSettings()
        Assert.AreEqual("Enabled", CStr(Main.SetupGrid(12, 1)))

        Dim Mode As String = Form1.ModeIn, Expiry As String = Main.SubscriptTimeText.Text
        Main.SubscriptTimeText.Text = ""
        Assert.AreEqual(2, Answering(Sub() Raise(Main, "InstallModeMenu_Click", Main, EventArgs.Empty), "wrong", ""))
        Main.SubscriptTimeText.Text = Expiry
        Assert.AreEqual(Mode, Form1.ModeIn)
        Main.Opacity = 0
        Assert.AreEqual(2, Answering(Sub() Main.NotifierMain_MouseDoubleClick(Main, Nothing), "", "wrong"))
        Assert.AreEqual(0, Main.Opacity)
        Answering(Sub() Main.NotifierMain_MouseDoubleClick(Main, Nothing), "wrong", "s3cret")
        Assert.AreEqual(1, Main.Opacity)
    End Sub
End Class
