Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' Registration against the licence portal stand-in, which refuses everything, and the expiry
''' that follows from having no licence.
''' </summary>
<TestFixture>
Public Class LicenceTests
    Private Portal As Process
    Private ReadOnly SysDat As String = Path.Combine(Application.StartupPath, "sys.dat")

    <OneTimeSetUp>
    Public Sub StartPortal()
        Portal = StartTests.StartServers("updates licence scangate", 80, 7600)
    End Sub

    <OneTimeTearDown>
    Public Sub StopPortal()
        Portal.Kill()
        Portal.WaitForExit()
        File.Delete(SysDat)
    End Sub

    Private Shared Function Signup() As SignupForm
        StartTests.MainForm()
        Dim Form As SignupForm = GalveTro.My.MyProject.Forms.SignupForm
        Form.Show()
        Return Form
    End Function

    Private Shared Sub Click(ByVal Form As Form, ByVal Handler As String)
        Form.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, New Object() {Form, EventArgs.Empty})
    End Sub

    <Test>
    Public Sub EmailAccountLoginAndKeyAreRefusedAndNothingIsRegistered()
        Dim Form As SignupForm = Signup()
        Form.SignupEmail.Text = "nobody"
        Click(Form, "Page1OK_Click")
        Assert.AreEqual("Please enter a valid email address", Form.ttHint.ToolTipTitle)
        Form.SignupEmail.Text = "user@mail.example"
        Click(Form, "Page1OK_Click")
        Assert.IsTrue(Form.Page2.Visible)

        Form.SignupFirstName.Text = "Ann" : Form.SignupLastName.Text = "Lee"
        Form.SignupPassword.Text = "pw" : Form.SignupPassword2.Text = "pw"
        Click(Form, "Page2OK_Click")
        Assert.IsTrue(Form.Page2.Visible)

        Form.LoginEmail.Text = "user@mail.example" : Form.LoginPassword.Text = "pw"
        Click(Form, "Page3OK_Click")
        Assert.AreEqual("Invalid password, please try again", Form.ttHint.ToolTipTitle)
        Dim Ini As String = Path.Combine(Application.StartupPath, "Settings.ini")
        Assert.IsFalse(File.Exists(Ini) AndAlso File.ReadAllText(Ini).Contains("UserReg=True"))

        Form.Buy.Checked = False : Form.Trial.Checked = False
        Form.KeyField.Text = "ABCD-EFGH-IJKL"
        Click(Form, "Page4OK_Click")
        Assert.AreEqual("This key appears to be invalid", Form.ttHint.ToolTipTitle)
        Assert.IsTrue(WriteReadKey.AmIExpired())
        Form.Close()
    End Sub

    <Test>
    Public Sub TrialIsRefusedAndLeavesItExpired()
        File.Delete(SysDat)
        Dim Form As SignupForm = Signup()
        Form.Buy.Checked = False : Form.Trial.Checked = True
        Click(Form, "Page4OK_Click")
        Assert.IsTrue(File.Exists(SysDat))
        Assert.IsTrue(WriteReadKey.AmIExpired())
        GalveTro.My.MyProject.Forms.FirstRunForm.Close()
        Form.Close()
    End Sub

    <Test>
    Public Sub PastSysDatShowsExpiredOffersRenewalAndTurnsProtectionOff()
        Dim Main As Form1 = StartTests.MainForm()
        WriteReadKey.WriteKeyToFile(Now.AddDays(-5), "Perm", Now.AddDays(-40), KeySystem.GetMyID())
        Dim Shown As String = Main.SubscriptTimeText.Text
        Main.SubscriptTimeText.Text = ""
        Main.KeyTimer_Tick(Main, EventArgs.Empty)
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "EXPIRED", ""), Main.SubscriptTimeText.Text)
        Assert.AreEqual(Form1.LanguageConversionForImagePaths("System.String", "Enable Protection", ""), Main.Disable_Enable.Text)
        Assert.IsTrue(GalveTro.My.MyProject.Forms.Subscription.Visible)
        GalveTro.My.MyProject.Forms.Subscription.Close()
        Main.SubscriptTimeText.Text = Shown
    End Sub

    <Test>
    Public Sub NoSysDatLongTrialOrOtherMachineCountsAsExpired()
        File.Delete(SysDat)
        Assert.IsTrue(WriteReadKey.AmIExpired())
        WriteReadKey.WriteKeyToFile(Now.AddDays(40), "Trial", Now, KeySystem.GetMyID())
        Assert.IsTrue(WriteReadKey.AmIExpired())
        WriteReadKey.WriteKeyToFile(Now.AddDays(10), "Perm", Now, "other-pc")
        Assert.IsTrue(WriteReadKey.AmIExpired())
    End Sub

    <Test>
    Public Sub FirstRunWizardScansAndSetsFirstRunZero()
        Dim Main As Form1 = StartTests.MainForm()
        Dim Ini As New WriteReadKey.IniFile(Path.Combine(Application.StartupPath, "Settings.ini"))
        Ini.WriteString("IsFirstRun", "FirstRun", "1")
        Dim Wizard As FirstRunForm = GalveTro.My.MyProject.Forms.FirstRunForm
        Wizard.Show()
        Wizard.YesDisplay.Checked = True
        Click(Wizard, "AllowAppNotify_Click")
        Assert.AreEqual("0", Ini.GetString("IsFirstRun", "FirstRun", "1"))
        Assert.IsTrue(Form1.CheckForConnectivity)
        Assert.IsTrue(GalveTro.My.MyProject.Forms.RebootPop.Visible Or Form1.ThreatsArray.Count > 0)
        GalveTro.My.MyProject.Forms.RebootPop.Close()
        Main.WindowState = FormWindowState.Normal
        FirstRunForm.FirstRunBool = False
    End Sub
End Class
