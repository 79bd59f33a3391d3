' Switches the UI language at run time by reapplying localized resources for the culture named by
' lang. One ComponentResourceManager per form reads that form's embedded resources and pushes the
' localized values onto each control, matched by the control's Name. It walks the direct children
' of each Form1 panel, then those of the form itself, then the controls of six other forms through
' their My.Forms default instances. Button images and menu item texts that those loops never reach
' are then set one by one through LanguageConversionForImagePaths. The new value is stored in
' Language before any control is touched.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ChangeLanguage(ByVal lang As String)

        ' Language is assigned first, so it holds the new value even if every later ApplyResources
        ' call fails.
        Language = lang

        ' This manager looks up keys of the form ControlName.Property in Form1's resources. It
        ' falls back to the neutral resources when no satellite assembly exists for lang.
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(Form1))

        ' Only the panel's direct children are visited. Controls nested inside a child container
        ' are not reached by this loop.
        For Each ctl As Control In SupportPanel.Controls
            ' A failure for one control, such as lang not being a valid culture name, is swallowed
            ' and the loop moves on. With a bad name every control fails the same way, and the
            ' texts stay as they were.
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            ' Pumping the message queue after each control keeps the window repainting during the
            ' switch. Other event handlers can also run while the language is only partly applied.
            Application.DoEvents()
        Next

        For Each ctl As Control In StatusPanel.Controls
            Try

                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In UpdatesPanel.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In Me.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In SelectScanPanel.Controls
            Try

                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In SettingsPanel.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In CleanupPanel.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In ThreatPanel.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        For Each ctl As Control In ScanPanel.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        ' The manager is replaced for each other form because each form keeps its control keys in
        ' its own resources. Form1's manager would find no entries for ApprovalForm's controls.
        resources = New System.ComponentModel.ComponentResourceManager(GetType(ApprovalForm))

        ' Reading My.Forms.ApprovalForm creates the default instance if none exists yet. That form
        ' is therefore localized even before it is first shown.
        For Each ctl As Control In My.Forms.ApprovalForm.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(AskInstall))

        For Each ctl As Control In My.Forms.AskInstall.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(BlockedItemForm))

        For Each ctl As Control In My.Forms.BlockedItemForm.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(ConfigurePassword))

        For Each ctl As Control In My.Forms.ConfigurePassword.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(EnterPassword))

        For Each ctl As Control In My.Forms.EnterPassword.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        resources = New System.ComponentModel.ComponentResourceManager(GetType(HelpForm))

        For Each ctl As Control In My.Forms.HelpForm.Controls
            Try
                resources.ApplyResources(ctl, ctl.Name, New System.Globalization.CultureInfo(lang))
            Catch ex As Exception

            End Try
            Application.DoEvents()
        Next

        ' The image for each button is fetched by a type name, a resource key and a state. The
        ' status and detected buttons get "Down" and the rest get "Normal". After a language
        ' change they show those states whatever was selected before.
        Me.MainStatusButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainStatusButton", "Down")
        Me.MainScanButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainScanButton", "Normal")
        Me.MainSettingsButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSettingsButton", "Normal")
        Me.MainUpdateButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainUpdateButton", "Normal")
        ' The history button's image is looked up under the MainAdvancedButton key, not under its
        ' own control name.
        Me.MainHistoryButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainAdvancedButton", "Normal")
        Me.MainSupportButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "MainSupportButton", "Normal")

        Me.DetectedButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "DetectedButton", "Down")
        Me.QuarButton.BackgroundImage = LanguageConversionForImagePaths("System.Drawing.Bitmap", "QuarButton", "Normal")

        ' Menu items are ToolStripItems, which are not in any Controls collection, so the loops
        ' above never reach them. Their texts are set here with an empty state argument and the
        ' English text as the key.
        Me.InstallModeMenu.Text = LanguageConversionForImagePaths("System.String", "Installation Mode", "")
        Me.ToolStripMenuItem1.Text = LanguageConversionForImagePaths("System.String", "Check For Updates", "")
        Me.QuickScanToolStripMenuItem.Text = LanguageConversionForImagePaths("System.String", "Quick Scan", "")
        Me.FullScanToolStripMenuItem.Text = LanguageConversionForImagePaths("System.String", "Complete Scan", "")

        Me.RemoveAllRules.Text = LanguageConversionForImagePaths("System.String", "Remove All Rules", "")
        Me.RemoveOneRule.Text = LanguageConversionForImagePaths("System.String", "Remove Rule(s)", "")
        Me.ExportRules.Text = LanguageConversionForImagePaths("System.String", "Export Rules", "")
        Me.ImportRules.Text = LanguageConversionForImagePaths("System.String", "Import Rules", "")
        Me.ClearDetectedMenu.Text = LanguageConversionForImagePaths("System.String", "Clear Items", "")
        Me.ClearAllQuars.Text = LanguageConversionForImagePaths("System.String", "Clear All Quarantined Items", "")
        Me.ClearItemToolStripMenuItem.Text = LanguageConversionForImagePaths("System.String", "Clear Item", "")

        ' The restore items get their text here too, so they change language along with the other
        ' menu entries set above.
        Me.RestoreAllQuarantinedItemsToolStripMenuItem.Text = LanguageConversionForImagePaths("System.String", "Restore All Quarantined Items", "")
        Me.RestoreItemToolStripMenuItem.Text = LanguageConversionForImagePaths("System.String", "Restore Item", "")

    End Sub

End Class
