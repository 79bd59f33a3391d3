' Handles the main form's quarantine and detection menus, its subscription and switch timers, and
' its links and window dragging. Quarantined files live under InstallDirIS & "Quarantine\" and
' their rows in QuarantinedGrid, which is saved to Quar.dat. Each handler that deletes or moves
' files then either saves the grid or rebuilds it through BuildQuarantinedEvents. Changes that
' other processes must see are sent through MiddleManSend.SetText as TheIPCName followed by "|"
' and a command such as KillFile=, Dis, En or ModeChange=Lockdown. Most handlers use On Error
' Resume Next, so a failing step is skipped and the rest still runs.
#Region "Imports"
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System.IO.Packaging
Imports Microsoft.Build.Utilities
Imports System.Security
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.Management
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports pbar
Imports System.Threading
Imports System.Security.Cryptography
Imports IPC
Imports System.Runtime.Remoting
Imports System.Diagnostics.Eventing
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''Vars

#End Region

#Region "Quarantine Deleting/Restoring"
    ''' <summary>
    ''' Clears the whole quarantine. Every file in the quarantine folder is announced with a
    ''' KillFile message and then deleted, Quar.dat is deleted, and the grid is rebuilt. Nothing
    ''' happens while RowSel is 0, so a row must be selected even though all rows are cleared.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click, ClearAllQuars.Click
        On Error Resume Next
        If QuarantinedGrid.RowSel = 0 Then Exit Sub
        ' The pattern *.* takes every file in the folder, so any file placed there is deleted, not
        ' only .qar files.
        FilesFound = System.IO.Directory.GetFiles(InstallDirIS & "Quarantine\", "*.*")
        Dim FileFound As Object
        For Each FileFound In FilesFound
            ' The KillFile message for each file goes out before the local Kill. A Kill that fails
            ' is skipped and the loop moves on to the next file.
            MiddleManSend.SetText(TheIPCName & "|KillFile=" & FileFound)
            Kill(FileFound)
        Next
        ' Quar.dat goes too, so no saved row remains for the files just deleted.
        Kill(InstallDirIS & "Quar.dat")
        BuildQuarantinedEvents()
    End Sub
    ''' <summary>
    ''' Clears the detected-items history by deleting Detected.dat and calling BuildDetectedEvents.
    ''' If the file is missing, the Kill error is skipped and the rebuild still runs.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearDetectedMenu.Click
        On Error Resume Next
        Kill(InstallDirIS & "Detected.dat")
        BuildDetectedEvents()
    End Sub
    ''' <summary>
    ''' Deletes the selected quarantined file without restoring it, removes its row and saves the
    ''' remaining rows.
    ''' </summary>
    Private Sub ClearItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearItemToolStripMenuItem.Click, ToolStripMenuItem6.Click
        On Error Resume Next
        If QuarantinedGrid.RowSel = 0 Then Exit Sub
        Dim TheErrMsg As String : TheErrMsg = Nothing
        Dim QuarInfo
        Dim QuarPrefix, OrigExt, OrigName, QuarPath As String : TheErrMsg = Nothing : QuarPath = Nothing : QuarPrefix = Nothing : OrigExt = Nothing : OrigName = Nothing
        ' Column 3 holds "prefix!*!ext" and column 1 the original path. For example, QuarInfo = {"abc",
        ' "exe"} and OrigName = "foo.exe" give InstallDirIS & "Quarantine\abc_foo.qar": as CleanupNOW
        ' named it, the last three characters become "qar".
        QuarInfo = Split(QuarantinedGrid(QuarantinedGrid.RowSel, 3), "!*!")
        QuarPrefix = QuarInfo(0) & "_"
        OrigExt = "." & QuarInfo(1)
        OrigName = MiddleMan.ReadToCharFromRight("\", QuarantinedGrid(QuarantinedGrid.RowSel, 1))
        QuarPath = InstallDirIS & "Quarantine\" & QuarPrefix & Mid(OrigName, 1, Len(OrigName) - 3) & "qar"
        QuarantinedGrid.RemoveItem(QuarantinedGrid.RowSel)
        Kill(QuarPath)

        ' Saving after RemoveItem keeps Quar.dat in step with the grid, so the deleted entry does
        ' not come back when the grid is next rebuilt from the file.
        QuarantinedGrid.SaveGrid(InstallDirIS & "Quar.dat")
    End Sub
    ''' <summary>
    ''' Moves every quarantined file back to the original path in column 1 and drops each row whose
    ''' file has left the quarantine folder. Because of the RowSel check, nothing is restored unless
    ''' a row other than 0 is selected.
    ''' </summary>
    Private Sub RestoreAllQuarantinedItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click, RestoreAllQuarantinedItemsToolStripMenuItem.Click
        On Error Resume Next
        If QuarantinedGrid.RowSel = 0 Then Exit Sub
        Dim i As Integer = 0
        Dim OrigExt As String = Nothing
        Dim QuarInfo As Object
        Dim QuarPrefix, OrigName, _
        QuarPath, RestorePath As String
        OrigExt = Nothing : OrigName = Nothing : QuarPath = Nothing : RestorePath = Nothing
        ' Row 0 is the header, so restoring stops at row 1. Going from the last row up, a removed
        ' row leaves the rows still to come in place.
        For i = QuarantinedGrid.Rows.Count - 1 To 1 Step -1
            ' Each row's .qar path is derived exactly as in ClearItemToolStripMenuItem_Click and
            ' RestoreItemToolStripMenuItem_Click, so the naming rule must stay identical across
            ' all three handlers.
            QuarInfo = Split(QuarantinedGrid(i, 3), "!*!")
            QuarPrefix = QuarInfo(0) & "_"
            OrigExt = "." & QuarInfo(1)
            OrigName = MiddleMan.ReadToCharFromRight("\", QuarantinedGrid(i, 1))
            QuarPath = InstallDirIS & "Quarantine\" & QuarPrefix & Mid(OrigName, 1, Len(OrigName) - 3) & "qar"
            RestorePath = QuarantinedGrid(i, 1)
            ' File.Move fails if the target already exists. The failure is skipped, the row is kept
            ' and the loop continues.
            File.Move(QuarPath, RestorePath)
            ' Success is judged by the .qar file being gone rather than by an error, since On
            ' Error Resume Next hides any exception from File.Move.
            If File.Exists(QuarPath) = False Then QuarantinedGrid.RemoveItem(i)
        Next
        ' Quar.dat is deleted and written again with the rows whose move failed. The grid is then
        ' rebuilt from it.
        Kill(InstallDirIS & "Quar.dat")
        ' With only the header row left, no Quar.dat is written at all.
        If QuarantinedGrid.Rows.Count > 1 Then QuarantinedGrid.SaveGrid(InstallDirIS & "Quar.dat")
        BuildQuarantinedEvents()
    End Sub


    ''' <summary>
    ''' Restores only the selected row's file to the original path stored in column 1, then removes
    ''' that row and saves the grid.
    ''' </summary>
    Private Sub RestoreItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click, RestoreItemToolStripMenuItem.Click
        On Error Resume Next
        If QuarantinedGrid.RowSel = 0 Then Exit Sub
        Dim QuarPrefix, OrigName, OrigExt, QuarPath, RestorePath As String
        Dim QuarInfo
        QuarPrefix = Nothing : OrigExt = Nothing : QuarPath = Nothing : RestorePath = Nothing
        OrigName = Nothing
        QuarInfo = Split(QuarantinedGrid(QuarantinedGrid.RowSel, 3), "!*!")
        QuarPrefix = QuarInfo(0) & "_"
        OrigExt = "." & QuarInfo(1)

        OrigName = MiddleMan.ReadToCharFromRight("\", QuarantinedGrid(QuarantinedGrid.RowSel, 1))
        QuarPath = InstallDirIS & "Quarantine\" & QuarPrefix & Mid(OrigName, 1, Len(OrigName) - 3) & "qar"
        RestorePath = QuarantinedGrid(QuarantinedGrid.RowSel, 1)
        ' If the move fails, the quarantined file is still there, and the row is kept.
        File.Move(QuarPath, RestorePath)
        If File.Exists(QuarPath) Then Exit Sub
        ' Unlike the restore-all handler, this one saves the grid directly and does not rebuild it
        ' with BuildQuarantinedEvents.
        QuarantinedGrid.RemoveItem(QuarantinedGrid.RowSel)
        QuarantinedGrid.SaveGrid(InstallDirIS & "Quar.dat")
    End Sub
#End Region

    ''' <summary>
    ''' Runs on each KeyTimer tick to keep the subscription display and the protection state in step
    ''' with WriteReadKey. There are three cases: AmIExpired is True, DaysRemainingSubscrip returns
    ''' the translated EXPIRED text, or it returns a day count. The label text is compared before
    ''' any update, so the images, the Subscription form and the Dis or En message change only when
    ''' the shown text differs.
    ''' </summary>
    Public Sub KeyTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyTimer.Tick
        On Error Resume Next
        If InSwitchTransistion Then Exit Sub
        If WriteReadKey.AmIExpired = True Then
            If SubscriptTimeText.Text <> LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then
                SubscriptPic.BackgroundImage = My.Resources.red_x_small
                SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "")
                Subscription.Show()
                ProtectionStatusBig.BackgroundImage = My.Resources.red_X_big
                Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Enable Protection", "")
                MiddleManSend.SetText(TheIPCName & "|Dis")
                ' After an expiry, the Realtime and Cloud switches follow ProtectionText. The
                ' translated UNPROTECTED text turns both Off, and any other text turns both On.
                If ProtectionText.Text = LanguageConversionForImagePaths("System.String", "UNPROTECTED", "") Then
                    RealtimeSwitchLabel.Text = "Off"
                    RealtimeSwitch.BackgroundImage = My.Resources.OffSwitch
                    CloudSwitchLabel.Text = "Off"
                    CloudSwitch.BackgroundImage = My.Resources.OffSwitch
                Else
                    RealtimeSwitchLabel.Text = "On"
                    RealtimeSwitch.BackgroundImage = My.Resources.OnSwitch
                    CloudSwitchLabel.Text = "On"
                    CloudSwitch.BackgroundImage = My.Resources.OnSwitch
                End If
            End If
            ' Exit Sub keeps the day-count branch below from running once AmIExpired is True.
            Exit Sub
        End If
        ' The code treats this result as either the translated EXPIRED text or a number that CDbl
        ' can read. The comparison must use the same LanguageConversionForImagePaths call to match
        ' it.
        Dim DaysRemainingS As String = WriteReadKey.DaysRemainingSubscrip()

        If (DaysRemainingS = LanguageConversionForImagePaths("System.String", "EXPIRED", "")) Then
            If SubscriptTimeText.Text <> LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then
                SubscriptPic.BackgroundImage = My.Resources.red_x_small
                SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "")
                Subscription.Show()
                ProtectionStatusBig.BackgroundImage = My.Resources.red_X_big
                Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Enable Protection", "")
                MiddleManSend.SetText(TheIPCName & "|Dis")
            End If
            ' Unlike the AmIExpired branch, this branch resets the switches on every tick, outside
            ' the label-text check.
            If ProtectionText.Text = LanguageConversionForImagePaths("System.String", "UNPROTECTED", "") Then
                RealtimeSwitchLabel.Text = "Off"
                RealtimeSwitch.BackgroundImage = My.Resources.OffSwitch
                CloudSwitchLabel.Text = "Off"
                CloudSwitch.BackgroundImage = My.Resources.OffSwitch
            Else
                RealtimeSwitchLabel.Text = "On"
                RealtimeSwitch.BackgroundImage = My.Resources.OnSwitch
                CloudSwitchLabel.Text = "On"
                CloudSwitch.BackgroundImage = My.Resources.OnSwitch
            End If
        Else
            ' The shown text is the translated "Expires in ", then the days, then " Days ". For
            ' example, a result of "12" gives "Expires in 12 Days ", so only a new day count makes
            ' this test true.
            If SubscriptTimeText.Text <> LanguageConversionForImagePaths("System.String", "Expires in ", "") & DaysRemainingS & LanguageConversionForImagePaths("System.String", " Days ", "") Then
                ' Fewer than 15 days shows the red mark and the Subscription form; for example, 14
                ' takes this branch while 15 takes the check-mark branch. Both branches send En
                ' and show protection as on.
                If (CDbl(DaysRemainingS) < 15) Then
                    SubscriptPic.BackgroundImage = My.Resources.red_x_small
                    SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "Expires in ", "") & DaysRemainingS & LanguageConversionForImagePaths("System.String", " Days ", "")
                    Subscription.Show()
                    ProtectionStatusBig.BackgroundImage = My.Resources.checkbig
                    Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Disable Protection", "")
                    MiddleManSend.SetText(TheIPCName & "|En")
                Else
                    SubscriptPic.BackgroundImage = My.Resources.checkSmall
                    SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "Expires in ", "") & DaysRemainingS & LanguageConversionForImagePaths("System.String", " Days ", "")
                    Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Disable Protection", "")
                    ProtectionStatusBig.BackgroundImage = My.Resources.checkbig
                    MiddleManSend.SetText(TheIPCName & "|En")
                End If
                If ProtectionText.Text = LanguageConversionForImagePaths("System.String", "UNPROTECTED", "") Then
                    RealtimeSwitchLabel.Text = "Off"
                    RealtimeSwitch.BackgroundImage = My.Resources.OffSwitch
                    CloudSwitchLabel.Text = "Off"
                    CloudSwitch.BackgroundImage = My.Resources.OffSwitch
                Else
                    RealtimeSwitchLabel.Text = "On"
                    RealtimeSwitch.BackgroundImage = My.Resources.OnSwitch
                    CloudSwitchLabel.Text = "On"
                    CloudSwitch.BackgroundImage = My.Resources.OnSwitch
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Minimizes the main form and opens SignupForm ready for key entry: ShowingFromKeyRequest is
    ''' set, the Trial option is disabled, Purchase is checked and the key field gets focus.
    ''' ClickSubscribe_LinkClicked and HaveKey_LinkClicked repeat the same steps.
    ''' </summary>
    Private Sub SubscriptTimeText_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
        SignupForm.Show()
        SignupForm.ShowingFromKeyRequest = True
        SignupForm.Trial.Enabled = False
        SignupForm.Purchase.Checked = True
        SignupForm.KeyField.Focus()
    End Sub
    ''' <summary>
    ''' Opens a support web page in the default browser through Process.Start. PictureBox6,
    ''' PictureBox3 and PictureBox4 below do the same with the home or support page.
    ''' </summary>
    Private Sub LinkLabel12_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Process.Start("http://www.vendor.example/support")
    End Sub
    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Process.Start("http://www.vendor.example/")
    End Sub
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Process.Start("http://www.vendor.example/support")
    End Sub
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Process.Start("http://www.vendor.example/")
    End Sub
    Private Sub ClickSubscribe_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
        SignupForm.Show()
        SignupForm.ShowingFromKeyRequest = True
        SignupForm.Trial.Enabled = False
        SignupForm.Purchase.Checked = True
        SignupForm.KeyField.Focus()
    End Sub
    ''' <summary>
    ''' Starts a window drag on a left press: the press position is recorded and bMoving is set. A
    ''' second press during a drag is ignored.
    ''' </summary>
    Private Sub BorderPanel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        If bMoving = False And e.Button = Windows.Forms.MouseButtons.Left Then
            DX = e.X
            DY = e.Y
            bMoving = True
        End If
    End Sub
    Private Sub BorderPanel_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        ' Adding the pointer's offset from the press point to Left and Top moves the form with the
        ' mouse. Because e.X is relative to the panel, a press at X 10 and a move to X 14 shift
        ' the form 4 pixels right, which puts the panel back under the pointer at 10.
        If bMoving = True And (e.X <> DX Or e.Y <> DY) Then
            Left = Left + (e.X - DX)
            Top = Top + (e.Y - DY)
        End If
    End Sub
    Private Sub BorderPanel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        ' Only a left release ends the drag, matching the button that started it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMoving = False
        End If
    End Sub
    Private Sub BackClick_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub
    Private Sub BackClick_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub
    Private Sub NextClick_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub
    Private Sub NextClick_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Finds the threat entry under any of its three action names and rewrites its value with the
    ''' new action. TheKey has five fields split on "!*!". Field 1 is swapped for the translated
    ''' Ignore, Remove and Quarantine to build three candidate keys, while fields 0, 2, 3 and 4 are
    ''' kept. Only the value changes, and the key keeps the action it was stored under. With fewer
    ''' than five fields an error is raised here, and it passes to the caller.
    ''' </summary>
    Private Sub ChangeThreatArrayAction(ByVal TheKey As String, ByVal ChangeActionTo As String)
        Dim KeyFields As String() = Split(TheKey, "!*!")
        'Ignore, Remove, Quarantine
        Dim IgKey As String = KeyFields(0) & "!*!" & LanguageConversionForImagePaths("System.String", "Ignore", "") & "!*!" & KeyFields(2) & "!*!" & KeyFields(3) & "!*!" & KeyFields(4)
        Dim ReKey As String = KeyFields(0) & "!*!" & LanguageConversionForImagePaths("System.String", "Remove", "") & "!*!" & KeyFields(2) & "!*!" & KeyFields(3) & "!*!" & KeyFields(4)
        Dim QuKey As String = KeyFields(0) & "!*!" & LanguageConversionForImagePaths("System.String", "Quarantine", "") & "!*!" & KeyFields(2) & "!*!" & KeyFields(3) & "!*!" & KeyFields(4)
        ' All three candidates are tried, so the entry is updated whichever action it was stored
        ' under.
        If ThreatsArray(IgKey) <> Nothing Then ThreatsArray(IgKey) = KeyFields(0) & "!*!" & ChangeActionTo & "!*!" & KeyFields(2) & "!*!" & KeyFields(3) & "!*!" & KeyFields(4)
        If ThreatsArray(ReKey) <> Nothing Then ThreatsArray(ReKey) = KeyFields(0) & "!*!" & ChangeActionTo & "!*!" & KeyFields(2) & "!*!" & KeyFields(3) & "!*!" & KeyFields(4)
        If ThreatsArray(QuKey) <> Nothing Then ThreatsArray(QuKey) = KeyFields(0) & "!*!" & ChangeActionTo & "!*!" & KeyFields(2) & "!*!" & KeyFields(3) & "!*!" & KeyFields(4)
    End Sub
    Private Sub ThreatGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles ThreatGrid.AfterEdit
        On Error Resume Next
        ' The key is built from columns 0, 1, 2, 4 and 3 in that order, so column 4 comes before
        ' column 3. Column 1 is both part of the key and the new action.
        ChangeThreatArrayAction(ThreatGrid(e.Row, 0) & "!*!" & ThreatGrid(e.Row, 1) & "!*!" & ThreatGrid(e.Row, 2) & "!*!" & ThreatGrid(e.Row, 4) & "!*!" & ThreatGrid(e.Row, 3), ThreatGrid(e.Row, 1))
    End Sub
    ''' <summary>
    ''' Switches to Lockdown mode when the timer fires. Settings.ini next to the executable gets
    ''' NeedReboot set to 0 and LastMode set to Lockdown, the ModeChange message is sent, and
    ''' SetupGrid(11, 1) is set to True and saved. The timer then disables itself, so it does not
    ''' fire again until it is re-enabled.
    ''' </summary>
    Private Sub LockdownTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockdownTimer.Tick
        On Error Resume Next
        Dim MyINI As New IniFile(Application.StartupPath & "\Settings.ini")
        MyINI.WriteString("NeedReboot", "NeedReboot", "0")
        MyINI.WriteString("LastMode", "ModeIs", "Lockdown")
        MiddleManSend.SetText(TheIPCName & "|ModeChange=Lockdown")
        SetupGrid(11, 1) = "True"
        SaveAllSettings()
        LockdownTimer.Enabled = False
    End Sub
    ''' <summary>
    ''' Opens a product web page in the default browser.
    ''' </summary>
    Private Sub NeedKey_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Process.Start("http://www.vendor.example/products/personal")
    End Sub
    Private Sub HaveKey_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
        SignupForm.Show()
        SignupForm.ShowingFromKeyRequest = True
        SignupForm.Trial.Enabled = False
        SignupForm.Purchase.Checked = True
        SignupForm.KeyField.Focus()
    End Sub
    ''' <summary>
    ''' Label1 and PictureBox1 open the same web page.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        On Error Resume Next
        Process.Start("http://www.vendor.example/node/93")
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        On Error Resume Next
        Process.Start("http://www.vendor.example/node/93")
    End Sub

    ''' <summary>
    ''' Keeps the switch images in step with settings on each tick, except during a switch
    ''' transition or while UpdateRunning is True. The heuristics switch follows SetupGrid(2, 1),
    ''' and the Cloud switch is forced Off whenever the Realtime switch shows Off, so Cloud never
    ''' stays On without Realtime. Each part has its own empty Catch, so a failure in the first part
    ''' still lets the second run.
    ''' </summary>
    Private Sub CheckSwitches_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSwitches.Tick
        If InSwitchTransistion Then Exit Sub
        If UpdateRunning = True Then Exit Sub
        Try
            ' If the cell cannot be compared with False, the exception goes to the empty Catch and
            ' the heuristics switch stays as it was.
            If SetupGrid(2, 1) = False Then
                HeuristicsSwitchLabel.Text = "Off"
                HeuristicsSwitch.BackgroundImage = My.Resources.OffSwitch
            Else
                HeuristicsSwitchLabel.Text = "On"
                HeuristicsSwitch.BackgroundImage = My.Resources.OnSwitch
            End If
        Catch
        End Try
        Try
            If RealtimeSwitchLabel.Text = "Off" Then
                If CloudSwitchLabel.Text = "On" Then
                    CloudSwitchLabel.Text = "Off"
                    CloudSwitch.BackgroundImage = My.Resources.OffSwitch
                End If
            End If
        Catch
        End Try

    End Sub

End Class
