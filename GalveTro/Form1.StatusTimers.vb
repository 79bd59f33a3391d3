' Refreshes the main window's protection status on timers and handles a few window chores:
' clearing the quarantine cleanup folder, rebuilding Events.dat, showing and hiding pop-up forms,
' and starting automatic updates. CheckService_Tick sends status queries through MiddleManSend. It
' then sets the status text, icons and switches from IsInjected, ModeIn and the subscription text.
' InstallWatcher_Tick shows AskInstall and restarts HideNF, and HideNF_Tick later fades out and
' disposes the pop-up forms. Most handlers use On Error Resume Next, so a failing step is skipped
' rather than stopping the handler.
Imports System.IO
Imports GalveTro.MiddleMan
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes every file, then every subfolder, under Quarantine\Cleanup. The two passes sit in
    ''' separate Try blocks, so a failure among the files still lets the folder pass run. An
    ''' exception inside a pass silently ends the rest of that pass.
    ''' </summary>
    Private Sub CleanupRebootDeletes()
        Try
            ' The "*.*" pattern matches all files, and the result overwrites the shared FilesFound
            ' field.
            FilesFound = IO.Directory.GetFiles(InstallDirIS & "Quarantine\Cleanup", "*.*")
            For Each deletefile In FilesFound
                ' Each path is sent as a KillFile message before the local delete is attempted.
                MiddleManSend.SetText(TheIPCName & "|KillFile=" & deletefile)
                FileSystem.Kill(deletefile)
            Next
        Catch ex As Exception
        End Try
        Try
            DirectoriesFound = IO.Directory.GetDirectories(InstallDirIS & "Quarantine\Cleanup")
            For Each deletefolder In DirectoriesFound
                ' The True argument removes each folder together with everything it contains.
                IO.Directory.Delete(deletefolder, True)
                ' Lets the window repaint between folder deletes, since the loop runs on the UI
                ' thread.
                Application.DoEvents()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves all settings after any mouse release on the grid. On Error Resume Next lets
    ''' SaveAllSettings still run if reading the cell fails.
    ''' </summary>
    Private Sub SetupGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SetupGrid.MouseUp

        On Error Resume Next

        If SetupGrid.Item(4, 1) = "Spanish (Spain)" Then


        End If
        SaveAllSettings()
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        On Error Resume Next
        ' If Events.dat is missing, Kill raises an error that is swallowed, so BuildEvents still
        ' runs.
        Kill(InstallDirIS & "Events.dat")
        BuildEvents()
    End Sub

    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub CancelUpdate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CancelUpdates.MouseDown
        On Error Resume Next

    End Sub

    Private Sub CancelUpdate_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelUpdates.MouseEnter

        On Error Resume Next

    End Sub

    Private Sub RestartPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error Resume Next

    End Sub

    Private Sub RestartPic_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

    End Sub

    Private Sub RestartPic_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

    End Sub

    Private Sub FinishButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error Resume Next

    End Sub

    Private Sub FinishButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

    End Sub

    Private Sub FinishButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

    End Sub

    Private Sub FinishClean_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error Resume Next

    End Sub

    Private Sub FinishClean_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

    End Sub

    Private Sub FinishClean_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next
    End Sub

    Private Sub StopScanButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error Resume Next


    End Sub

    Private Sub StopScanButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

    End Sub

    Private Sub StopScanButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next
        StopScanButton.BackgroundImage = My.Resources.CancelReg
    End Sub

    Private Sub PauseScanButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error Resume Next
        If PauseScan = True Then Exit Sub

    End Sub


    Private Sub PauseScanButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next
        If PauseScan = True Then Exit Sub

    End Sub


    ''' <summary>
    ''' Restores the resting image for the current state: resumeReg while paused, pauseReg
    ''' otherwise.
    ''' </summary>
    Private Sub PauseScanButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PauseScanButton.MouseLeave

        On Error Resume Next
        If PauseScan = True Then
            PauseScanButton.BackgroundImage = My.Resources.resumeReg
        Else
            PauseScanButton.BackgroundImage = My.Resources.pauseReg
        End If
    End Sub


    ''' <summary>
    ''' Does nothing while AskInstall is already visible. Otherwise each AskInstallVar request is
    ''' cleared and shown once.
    ''' </summary>
    Private Sub InstallWatcher_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallWatcher.Tick
        On Error Resume Next

        If AskInstall.Visible = True Then
            Exit Sub
        End If
        If AskInstallVar = True Then
            AskInstallVar = False
            ' Turning the timer off and on again restarts its interval, so HideNF counts from the
            ' moment the prompt appears.
            HideNF.Enabled = False
            HideNF.Enabled = True
            AskInstall.Close()
            AskInstall.Show()
        End If
    End Sub


    ''' <summary>
    ''' Steps opacity down by 0.1 per pass. fadecount starts at 1 and the loop exits once it passes
    ''' 10, so it runs 10 passes, taking a fully opaque form to about 0. Each form sleeps 15 ms per
    ''' pass, which blocks the UI thread for roughly 150 to 300 ms. The Refresh calls are what make
    ''' each step appear on screen.
    ''' </summary>
    Private Sub FadeOut()

        On Error Resume Next
        Dim fadecount As Integer = 1
        Do
            ' Subscription is faded only while it is visible; BlockedItemForm is faded on every
            ' pass.
            If Subscription.Visible = True Then
                Subscription.Opacity = Subscription.Opacity - 0.1
                Threading.Thread.Sleep(15)
                Subscription.Refresh()
            End If

            BlockedItemForm.Opacity = BlockedItemForm.Opacity - 0.1
            Threading.Thread.Sleep(15)
            BlockedItemForm.Refresh()


            fadecount = fadecount + 1
            If fadecount > 10 Then
                Exit Do
            End If
        Loop
        ColorizeObjects()

    End Sub

    ''' <summary>
    ''' Disables itself while it works, then re-enables, so the next hide runs one full interval
    ''' after this one finishes.
    ''' </summary>
    Private Sub HideNF_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideNF.Tick

        On Error Resume Next

        HideNF.Enabled = False
        ' BlockedItemForm is faded and disposed only when its RiskLabel is hidden; AskInstall and
        ' Subscription are disposed on every tick.
        If BlockedItemForm.RiskLabel.Visible = False Then
            FadeOut()
            BlockedItemForm.Dispose()
        End If

        AskInstall.Dispose()
        Subscription.Dispose()
        HideNF.Enabled = True
    End Sub
    ''' <summary>
    ''' Skipped entirely while an update or a switch transition is in progress.
    ''' </summary>
    Private Sub CheckService_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckService.Tick

        On Error Resume Next


        If UpdateRunning = True Then Exit Sub
        If InSwitchTransistion = True Then Exit Sub


        ' Dir returns an empty string when nothing matches, so Kill runs only when the file
        ' exists.
        If Dir(InstallDirIS & "melledorold.exe") <> "" Then Kill(InstallDirIS & "melledorold.exe")

        ' Sends three status queries. The decisions below use whatever IsInjected and ModeIn hold
        ' once these calls return.
        MiddleManSend.SetText(TheIPCName & "|" & "WhatMode")
        MiddleManSend.SetText(TheIPCName & "|" & "GetLearnedBlockedNum")
        MiddleManSend.SetText(TheIPCName & "|" & "IsInjected")

        If IsInjected = True Then


            ' In Lockdown or Install mode, an EXPIRED subscription shows UNPROTECTED and anything
            ' else shows SECURE. The inequality checks reassign the text and images only when the
            ' state actually changes.
            If ModeIn = "Lockdown" Or ModeIn = "Install" Then

                If SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then

                    If ProtectionText.Text <> LanguageConversionForImagePaths("System.String", "UNPROTECTED", "") Then

                        ProtectionText.Text = LanguageConversionForImagePaths("System.String", "UNPROTECTED", "")
                        NotifierMain.Icon = My.Resources.Disabled
                        ProtectionStatusBig.BackgroundImage = My.Resources.red_X_big
                        ProtectionText.Refresh()
                        ProtectionStatusImage.BackgroundImage = My.Resources.red_x_small
                        ProtectionStatusImage.Refresh()

                    End If

                Else
                    If ProtectionText.Text <> LanguageConversionForImagePaths("System.String", "SECURE", "") Then
                        ProtectionText.Text = LanguageConversionForImagePaths("System.String", "SECURE", "")
                        NotifierMain.Icon = My.Resources.Enabled
                        ProtectionStatusBig.BackgroundImage = My.Resources.checkbig
                        ProtectionText.Refresh()
                        ProtectionStatusImage.BackgroundImage = My.Resources.checkSmall
                        ProtectionStatusImage.Refresh()

                    End If


                End If

            End If
            ' Disabled mode always forces UNPROTECTED, without the change check used above.
            If ModeIn = "Disabled" Then
                NotifierMain.Icon = My.Resources.Disabled
                ProtectionText.Text = (LanguageConversionForImagePaths("System.String", "UNPROTECTED", ""))
                ProtectionStatusBig.BackgroundImage = (My.Resources.red_X_big)
                ProtectionText.Refresh()
                ProtectionStatusImage.BackgroundImage = My.Resources.red_x_small
                ProtectionStatusImage.Refresh()
            End If


            If Disable_Enable.Text <> LanguageConversionForImagePaths("System.String", "Disable Protection", "") Then
                Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Disable Protection", "")
                ' The tray icon follows NotifierEnabled except in Disabled mode, where the red
                ' icon set just above is kept.
                If ModeIn <> "Disabled" Then NotifierMain.Icon = NotifierEnabled.Icon
            End If
        Else
            ' When IsInjected is False the button offers Enable Protection, and the status is
            ' always UNPROTECTED.
            If Disable_Enable.Text <> LanguageConversionForImagePaths("System.String", "Enable Protection", "") Then
                Disable_Enable.Text = LanguageConversionForImagePaths("System.String", "Enable Protection", "")
                NotifierMain.Icon = NotifierDisabled.Icon
            End If
            ProtectionText.Text = (LanguageConversionForImagePaths("System.String", "UNPROTECTED", ""))
            ProtectionStatusBig.BackgroundImage = (My.Resources.red_X_big)
            ProtectionText.Refresh()
            ProtectionStatusImage.BackgroundImage = My.Resources.red_x_small
            ProtectionStatusImage.Refresh()
        End If


        ' Comparing against the translated "Never" keeps this test matching the label in any
        ' interface language. Never gives the info icon; any other value gives a check.
        If LastScanText.Text = (LanguageConversionForImagePaths("System.String", "Never", "")) Then
            LastScanLight.BackgroundImage = My.Resources.i_small
            LastScanLight.Refresh()
        Else
            LastScanLight.BackgroundImage = My.Resources.checkSmall
            LastScanLight.Refresh()
        End If
        If LastUpdate.Text = (LanguageConversionForImagePaths("System.String", "Never", "")) Then
            LastUpdateLight.BackgroundImage = My.Resources.i_small
            LastUpdateLight.Refresh()
        Else
            LastUpdateLight.BackgroundImage = My.Resources.checkSmall
            LastUpdateLight.Refresh()
        End If

        ' Syncs both switches to the status text set above, and only when the label disagrees.
        ' Example: injected, ModeIn "Install" and subscription text EXPIRED gives UNPROTECTED, so
        ' switches labelled "On" flip to "Off".
        If RealtimeSwitch.Enabled = True Then

            If ProtectionText.Text = (LanguageConversionForImagePaths("System.String", "UNPROTECTED", "")) Then
                If RealtimeSwitchLabel.Text = "On" Then
                    RealtimeSwitch.BackgroundImage = My.Resources.OffSwitch
                    RealtimeSwitchLabel.Text = "Off"
                    CloudSwitchLabel.Text = "Off"
                    CloudSwitch.BackgroundImage = My.Resources.OffSwitch
                    NotifierMain.Icon = My.Resources.Disabled
                End If
            Else
                ' Realtime and cloud always flip together; the cloud label is not checked
                ' separately.
                If RealtimeSwitchLabel.Text = "Off" Then
                    RealtimeSwitch.BackgroundImage = My.Resources.OnSwitch
                    RealtimeSwitchLabel.Text = "On"
                    CloudSwitchLabel.Text = "On"
                    CloudSwitch.BackgroundImage = My.Resources.OnSwitch
                    NotifierMain.Icon = My.Resources.Enabled
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the last-update link does the same thing as the main update button.
    ''' </summary>
    Private Sub LastUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        On Error Resume Next
        MainUpdateButton_Click(Me, e)
    End Sub


    ''' <summary>
    ''' Clicking the last-scan link does the same thing as the main scan button.
    ''' </summary>
    Private Sub LastScanText_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        On Error Resume Next
        MainScanButton_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Does not start an update while the threat panel is visible or a scan is running.
    ''' </summary>
    Private Sub IsUpdateTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IsUpdateTime.Tick

        On Error Resume Next

        If ThreatPanel.Visible = True Then Exit Sub

        If ScanIsRunning = True Then Exit Sub

        ' Stops the timer during the update call so no further tick can start a second update. It
        ' is restarted afterwards whether or not an update ran.
        IsUpdateTime.Enabled = False

        ' An update starts only when the grid cell at column 14, row 1 is True.
        If (SetupGrid.Item(14, 1) = True) Then
            MainUpdateButton_Click(Me, Nothing)
        End If
        IsUpdateTime.Enabled = True


    End Sub
End Class
