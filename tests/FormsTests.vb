''' <summary>
''' Every other window of the program opens, as the program opens it (its default instance), laid
''' out from its .resx: its controls visible inside it and none on top of another.
''' </summary>
<TestFixture>
Public Class FormsTests
    <Test>
    Public Sub EachFormOpensWithItsControlsLaidOut()
        StartTests.MainForm()
        Dim Forms As Object = GalveTro.My.MyProject.Forms
        For Each Name As String In {"ApprovalForm", "AskInstall", "BlockedItemForm", "ConfigurePassword", "EnterPassword", "FirstRunForm", "HelpForm", "InfoForm", "NowProtected", "RebootPop", "ScanScheduler", "SignupForm", "Subscription", "WhitelistAddStatus"}
            Dim Window As Form = CallByName(Forms, Name, CallType.Get)
            Window.Show()
            Application.DoEvents()
            Assert.IsTrue(Window.Visible, Name)
            Dim Shown = Window.Controls.Cast(Of Control).Where(Function(c) c.Visible).ToList()
            Assert.IsNotEmpty(Shown, Name)
            For Each A As Control In Shown
                Assert.IsTrue(Window.ClientRectangle.Contains(A.Bounds), Name & "." & A.Name & " lies outside")
                For Each B As Control In Shown
                    If A IsNot B And A.Bounds.IntersectsWith(B.Bounds) And Not (TypeOf A Is Panel Or TypeOf B Is Panel) Then Assert.Fail(Name & ": " & A.Name & " covers " & B.Name)
                Next
            Next
            Window.Hide()
        Next
    End Sub
End Class
