Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SelectScanPanel = New System.Windows.Forms.Panel
        Me.CompleteScanButton = New System.Windows.Forms.Label
        Me.QuickScanButton = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.ChangeSettings = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.SchedLabel = New System.Windows.Forms.Label
        Me.ScanCompressedLabel = New System.Windows.Forms.Label
        Me.SuspLabel = New System.Windows.Forms.Label
        Me.FileTypesLabel = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.QuarantinedGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.QuarantineMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearAllQuars = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.RestoreAllQuarantinedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetectedGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.DetectedMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearDetectedMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.LastScan2 = New System.Windows.Forms.LinkLabel
        Me.ThreatsRemoved2 = New System.Windows.Forms.Label
        Me.ScanPanel = New System.Windows.Forms.Panel
        Me.ScanActivity = New System.Windows.Forms.PictureBox
        Me.ScanProgress = New pbar.GaugeThisBar
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.TheScanTypeLabel = New System.Windows.Forms.Label
        Me.PauseScanButton = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.TrackingDetected = New System.Windows.Forms.Label
        Me.SuspiciousFilesMain = New System.Windows.Forms.Label
        Me.ThreatsDetected = New System.Windows.Forms.Label
        Me.TheStatus = New System.Windows.Forms.Label
        Me.ScanPercent = New System.Windows.Forms.Label
        Me.FinishClean = New System.Windows.Forms.Label
        Me.StopScanButton = New System.Windows.Forms.Label
        Me.SupportPanel = New System.Windows.Forms.Panel
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LearnMoreAboutBP = New System.Windows.Forms.Label
        Me.ContactSupport = New System.Windows.Forms.Label
        Me.RenewSub = New System.Windows.Forms.Label
        Me.InstallID = New System.Windows.Forms.Label
        Me.VersionText2 = New System.Windows.Forms.Label
        Me.ThreatPanel = New System.Windows.Forms.Panel
        Me.NextClick = New System.Windows.Forms.Label
        Me.BackClick = New System.Windows.Forms.Label
        Me.CleanupButton = New System.Windows.Forms.Label
        Me.ThreatGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TrackingDetectedSub = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.OfNumbers = New System.Windows.Forms.Label
        Me.ThreatsDetectedGrid = New System.Windows.Forms.Label
        Me.SuspiciousFiles = New System.Windows.Forms.Label
        Me.NotifierEnabled = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SysTrayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.QuickScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FullScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.InstallModeMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Disable_Enable = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckIPC = New System.Windows.Forms.Timer(Me.components)
        Me.NotifierDisabled = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifierMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.AutoEnableTimer = New System.Windows.Forms.Timer(Me.components)
        Me.InstallWatcher = New System.Windows.Forms.Timer(Me.components)
        Me.MainImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.HideNF = New System.Windows.Forms.Timer(Me.components)
        Me.CheckService = New System.Windows.Forms.Timer(Me.components)
        Me.EventsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.IsUpdateTime = New System.Windows.Forms.Timer(Me.components)
        Me.MainSupportButton = New System.Windows.Forms.PictureBox
        Me.MainHistoryButton = New System.Windows.Forms.PictureBox
        Me.MainUpdateButton = New System.Windows.Forms.PictureBox
        Me.MainSettingsButton = New System.Windows.Forms.PictureBox
        Me.MainScanButton = New System.Windows.Forms.PictureBox
        Me.MainStatusButton = New System.Windows.Forms.PictureBox
        Me.QuarButton = New System.Windows.Forms.PictureBox
        Me.DetectedButton = New System.Windows.Forms.PictureBox
        Me.StatusPanel = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.SubscriptPic = New System.Windows.Forms.PictureBox
        Me.ProtectionStatusImage = New System.Windows.Forms.PictureBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.PurchaseClick = New System.Windows.Forms.Label
        Me.EnterKey = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.LastScanText = New System.Windows.Forms.Label
        Me.LastUpdate = New System.Windows.Forms.Label
        Me.SubscriptTimeText = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.VersionText = New System.Windows.Forms.Label
        Me.ProtectionText = New System.Windows.Forms.Label
        Me.Version = New System.Windows.Forms.Label
        Me.FirewallLink = New System.Windows.Forms.LinkLabel
        Me.HeuristicsSwitchLabel = New System.Windows.Forms.Label
        Me.FirewallSwitchLabel = New System.Windows.Forms.Label
        Me.FirewallSwitch = New System.Windows.Forms.PictureBox
        Me.LastScanLight = New System.Windows.Forms.PictureBox
        Me.LastUpdateLight = New System.Windows.Forms.PictureBox
        Me.ProtectionStatusBig = New System.Windows.Forms.PictureBox
        Me.RealtimeSwitchLabel = New System.Windows.Forms.Label
        Me.CloudSwitchLabel = New System.Windows.Forms.Label
        Me.QuarFilesTextHome = New System.Windows.Forms.Label
        Me.RemovedFilesTextHome = New System.Windows.Forms.Label
        Me.ThreatsDetectedHome = New System.Windows.Forms.Label
        Me.HeuristicsSwitch = New System.Windows.Forms.PictureBox
        Me.RealtimeSwitch = New System.Windows.Forms.PictureBox
        Me.CloudSwitch = New System.Windows.Forms.PictureBox
        Me.SettingsPanel = New System.Windows.Forms.Panel
        Me.SetupGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.KeyTimer = New System.Windows.Forms.Timer(Me.components)
        Me.UpdatesPanel = New System.Windows.Forms.Panel
        Me.UpdateStatus = New pbar.GaugeThisBar
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.CancelUpdates = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.TheLastUpdate = New System.Windows.Forms.Label
        Me.UpdatesOn = New System.Windows.Forms.Label
        Me.CheckingCaption = New System.Windows.Forms.Label
        Me.CleanupPanel = New System.Windows.Forms.Panel
        Me.CleanProgress = New pbar.GaugeThisBar
        Me.ThreatsQuarantinedText = New System.Windows.Forms.Label
        Me.ThreatsRemovedText = New System.Windows.Forms.Label
        Me.CleanupActivity = New System.Windows.Forms.PictureBox
        Me.RebootPicture = New System.Windows.Forms.PictureBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.RebootMsg = New System.Windows.Forms.Label
        Me.CleanupProgress = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.FinishButton = New System.Windows.Forms.Label
        Me.RestartPic = New System.Windows.Forms.Label
        Me.LockdownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CheckSwitches = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.IsScanTime = New System.Windows.Forms.Timer(Me.components)
        Me.SendToTray = New System.Windows.Forms.PictureBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.AdvancedPanel = New System.Windows.Forms.Panel
        Me.WhitelistGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.WhitelistgridMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveAllRules = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveOneRule = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ImportRules = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportRules = New System.Windows.Forms.ToolStripMenuItem
        Me.WhitelistButton = New System.Windows.Forms.PictureBox
        Me.HistoryButton = New System.Windows.Forms.PictureBox
        Me.CheckLanguage = New System.Windows.Forms.Timer(Me.components)
        Me.SelectScanPanel.SuspendLayout()
        CType(Me.QuarantinedGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QuarantineMenu.SuspendLayout()
        CType(Me.DetectedGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetectedMenu.SuspendLayout()
        Me.ScanPanel.SuspendLayout()
        CType(Me.ScanActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SupportPanel.SuspendLayout()
        Me.ThreatPanel.SuspendLayout()
        CType(Me.ThreatGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SysTrayMenu.SuspendLayout()
        Me.EventsMenu.SuspendLayout()
        CType(Me.MainSupportButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainHistoryButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainUpdateButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainSettingsButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainScanButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainStatusButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuarButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetectedButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusPanel.SuspendLayout()
        CType(Me.SubscriptPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProtectionStatusImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirewallSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastScanLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastUpdateLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProtectionStatusBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeuristicsSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RealtimeSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CloudSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsPanel.SuspendLayout()
        CType(Me.SetupGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UpdatesPanel.SuspendLayout()
        Me.CleanupPanel.SuspendLayout()
        CType(Me.CleanupActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RebootPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SendToTray, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedPanel.SuspendLayout()
        CType(Me.WhitelistGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WhitelistgridMenu.SuspendLayout()
        CType(Me.WhitelistButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HistoryButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SelectScanPanel
        '
        Me.SelectScanPanel.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.SelectScanPanel, "SelectScanPanel")
        Me.SelectScanPanel.Controls.Add(Me.CompleteScanButton)
        Me.SelectScanPanel.Controls.Add(Me.QuickScanButton)
        Me.SelectScanPanel.Controls.Add(Me.Label49)
        Me.SelectScanPanel.Controls.Add(Me.Label48)
        Me.SelectScanPanel.Controls.Add(Me.Label47)
        Me.SelectScanPanel.Controls.Add(Me.Label46)
        Me.SelectScanPanel.Controls.Add(Me.Label45)
        Me.SelectScanPanel.Controls.Add(Me.Label44)
        Me.SelectScanPanel.Controls.Add(Me.ChangeSettings)
        Me.SelectScanPanel.Controls.Add(Me.Label43)
        Me.SelectScanPanel.Controls.Add(Me.Label42)
        Me.SelectScanPanel.Controls.Add(Me.Label41)
        Me.SelectScanPanel.Controls.Add(Me.Label34)
        Me.SelectScanPanel.Controls.Add(Me.SchedLabel)
        Me.SelectScanPanel.Controls.Add(Me.ScanCompressedLabel)
        Me.SelectScanPanel.Controls.Add(Me.SuspLabel)
        Me.SelectScanPanel.Controls.Add(Me.FileTypesLabel)
        Me.SelectScanPanel.Controls.Add(Me.Label17)
        Me.SelectScanPanel.Name = "SelectScanPanel"
        '
        'CompleteScanButton
        '
        Me.CompleteScanButton.BackColor = System.Drawing.Color.Transparent
        Me.CompleteScanButton.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CompleteScanButton, "CompleteScanButton")
        Me.CompleteScanButton.Name = "CompleteScanButton"
        '
        'QuickScanButton
        '
        Me.QuickScanButton.BackColor = System.Drawing.Color.Transparent
        Me.QuickScanButton.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.QuickScanButton, "QuickScanButton")
        Me.QuickScanButton.Name = "QuickScanButton"
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Name = "Label49"
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Name = "Label48"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        '
        'ChangeSettings
        '
        Me.ChangeSettings.BackColor = System.Drawing.Color.Transparent
        Me.ChangeSettings.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.ChangeSettings, "ChangeSettings")
        Me.ChangeSettings.Name = "ChangeSettings"
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Name = "Label43"
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Name = "Label42"
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Name = "Label41"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Name = "Label34"
        '
        'SchedLabel
        '
        resources.ApplyResources(Me.SchedLabel, "SchedLabel")
        Me.SchedLabel.BackColor = System.Drawing.Color.Transparent
        Me.SchedLabel.Name = "SchedLabel"
        '
        'ScanCompressedLabel
        '
        resources.ApplyResources(Me.ScanCompressedLabel, "ScanCompressedLabel")
        Me.ScanCompressedLabel.BackColor = System.Drawing.Color.Transparent
        Me.ScanCompressedLabel.Name = "ScanCompressedLabel"
        '
        'SuspLabel
        '
        resources.ApplyResources(Me.SuspLabel, "SuspLabel")
        Me.SuspLabel.BackColor = System.Drawing.Color.Transparent
        Me.SuspLabel.Name = "SuspLabel"
        '
        'FileTypesLabel
        '
        resources.ApplyResources(Me.FileTypesLabel, "FileTypesLabel")
        Me.FileTypesLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileTypesLabel.Name = "FileTypesLabel"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'QuarantinedGrid
        '
        Me.QuarantinedGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.QuarantinedGrid.AllowEditing = False
        Me.QuarantinedGrid.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.QuarantinedGrid, "QuarantinedGrid")
        Me.QuarantinedGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.QuarantinedGrid.ContextMenuStrip = Me.QuarantineMenu
        Me.QuarantinedGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.QuarantinedGrid.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.QuarantinedGrid.ExtendLastCol = True
        Me.QuarantinedGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.QuarantinedGrid.ForeColor = System.Drawing.Color.Black
        Me.QuarantinedGrid.Name = "QuarantinedGrid"
        Me.QuarantinedGrid.Rows.Count = 1
        Me.QuarantinedGrid.Rows.DefaultSize = 17
        Me.QuarantinedGrid.Rows.MinSize = 22
        Me.QuarantinedGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.QuarantinedGrid.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.QuarantinedGrid.StyleInfo = resources.GetString("QuarantinedGrid.StyleInfo")
        '
        'QuarantineMenu
        '
        Me.QuarantineMenu.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.QuarantineMenu, "QuarantineMenu")
        Me.QuarantineMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllQuars, Me.ClearItemToolStripMenuItem, Me.ToolStripSeparator2, Me.RestoreAllQuarantinedItemsToolStripMenuItem, Me.RestoreItemToolStripMenuItem})
        Me.QuarantineMenu.Name = "DetectedThreatsMenu"
        Me.QuarantineMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.QuarantineMenu.ShowImageMargin = False
        '
        'ClearAllQuars
        '
        Me.ClearAllQuars.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ClearAllQuars, "ClearAllQuars")
        Me.ClearAllQuars.ForeColor = System.Drawing.Color.LightGray
        Me.ClearAllQuars.Name = "ClearAllQuars"
        '
        'ClearItemToolStripMenuItem
        '
        Me.ClearItemToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ClearItemToolStripMenuItem, "ClearItemToolStripMenuItem")
        Me.ClearItemToolStripMenuItem.ForeColor = System.Drawing.Color.LightGray
        Me.ClearItemToolStripMenuItem.Name = "ClearItemToolStripMenuItem"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'RestoreAllQuarantinedItemsToolStripMenuItem
        '
        Me.RestoreAllQuarantinedItemsToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RestoreAllQuarantinedItemsToolStripMenuItem, "RestoreAllQuarantinedItemsToolStripMenuItem")
        Me.RestoreAllQuarantinedItemsToolStripMenuItem.ForeColor = System.Drawing.Color.LightGray
        Me.RestoreAllQuarantinedItemsToolStripMenuItem.Name = "RestoreAllQuarantinedItemsToolStripMenuItem"
        '
        'RestoreItemToolStripMenuItem
        '
        Me.RestoreItemToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RestoreItemToolStripMenuItem, "RestoreItemToolStripMenuItem")
        Me.RestoreItemToolStripMenuItem.ForeColor = System.Drawing.Color.LightGray
        Me.RestoreItemToolStripMenuItem.Name = "RestoreItemToolStripMenuItem"
        '
        'DetectedGrid
        '
        Me.DetectedGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.DetectedGrid.AllowEditing = False
        Me.DetectedGrid.BackColor = System.Drawing.Color.Gray
        Me.DetectedGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        resources.ApplyResources(Me.DetectedGrid, "DetectedGrid")
        Me.DetectedGrid.ContextMenuStrip = Me.DetectedMenu
        Me.DetectedGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DetectedGrid.ExtendLastCol = True
        Me.DetectedGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.DetectedGrid.ForeColor = System.Drawing.Color.Black
        Me.DetectedGrid.Name = "DetectedGrid"
        Me.DetectedGrid.Rows.Count = 1
        Me.DetectedGrid.Rows.DefaultSize = 17
        Me.DetectedGrid.Rows.MinSize = 22
        Me.DetectedGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.DetectedGrid.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.DetectedGrid.StyleInfo = resources.GetString("DetectedGrid.StyleInfo")
        '
        'DetectedMenu
        '
        Me.DetectedMenu.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.DetectedMenu, "DetectedMenu")
        Me.DetectedMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearDetectedMenu})
        Me.DetectedMenu.Name = "DetectedThreatsMenu"
        Me.DetectedMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DetectedMenu.ShowImageMargin = False
        '
        'ClearDetectedMenu
        '
        Me.ClearDetectedMenu.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ClearDetectedMenu, "ClearDetectedMenu")
        Me.ClearDetectedMenu.ForeColor = System.Drawing.Color.LightGray
        Me.ClearDetectedMenu.Name = "ClearDetectedMenu"
        '
        'LastScan2
        '
        resources.ApplyResources(Me.LastScan2, "LastScan2")
        Me.LastScan2.ForeColor = System.Drawing.Color.MediumBlue
        Me.LastScan2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LastScan2.LinkColor = System.Drawing.Color.Black
        Me.LastScan2.Name = "LastScan2"
        Me.LastScan2.TabStop = True
        '
        'ThreatsRemoved2
        '
        Me.ThreatsRemoved2.AutoEllipsis = True
        resources.ApplyResources(Me.ThreatsRemoved2, "ThreatsRemoved2")
        Me.ThreatsRemoved2.ForeColor = System.Drawing.Color.SteelBlue
        Me.ThreatsRemoved2.Name = "ThreatsRemoved2"
        '
        'ScanPanel
        '
        Me.ScanPanel.BackColor = System.Drawing.Color.DarkGray
        Me.ScanPanel.BackgroundImage = My.Resources.Resources.ScanRunningPage
        resources.ApplyResources(Me.ScanPanel, "ScanPanel")
        Me.ScanPanel.Controls.Add(Me.ScanActivity)
        Me.ScanPanel.Controls.Add(Me.ScanProgress)
        Me.ScanPanel.Controls.Add(Me.Label18)
        Me.ScanPanel.Controls.Add(Me.Label56)
        Me.ScanPanel.Controls.Add(Me.TheScanTypeLabel)
        Me.ScanPanel.Controls.Add(Me.PauseScanButton)
        Me.ScanPanel.Controls.Add(Me.Label53)
        Me.ScanPanel.Controls.Add(Me.Label52)
        Me.ScanPanel.Controls.Add(Me.Label51)
        Me.ScanPanel.Controls.Add(Me.Label50)
        Me.ScanPanel.Controls.Add(Me.TrackingDetected)
        Me.ScanPanel.Controls.Add(Me.SuspiciousFilesMain)
        Me.ScanPanel.Controls.Add(Me.ThreatsDetected)
        Me.ScanPanel.Controls.Add(Me.TheStatus)
        Me.ScanPanel.Controls.Add(Me.ScanPercent)
        Me.ScanPanel.Controls.Add(Me.FinishClean)
        Me.ScanPanel.Controls.Add(Me.StopScanButton)
        Me.ScanPanel.Name = "ScanPanel"
        '
        'ScanActivity
        '
        Me.ScanActivity.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ScanActivity, "ScanActivity")
        Me.ScanActivity.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScanActivity.Image = My.Resources.Resources.activity
        Me.ScanActivity.Name = "ScanActivity"
        Me.ScanActivity.TabStop = False
        '
        'ScanProgress
        '
        Me.ScanProgress.BackColor = System.Drawing.Color.DimGray
        Me.ScanProgress.BackgroundImage = Nothing
        Me.ScanProgress.BackgroundImageLayout = Nothing
        Me.ScanProgress.BorderSides = System.Windows.Forms.Border3DSide.Right
        Me.ScanProgress.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.ScanProgress.ContextMenuStrip = Nothing
        Me.ScanProgress.GradientColor1 = System.Drawing.Color.DodgerBlue
        Me.ScanProgress.GradientColor2 = System.Drawing.Color.Black
        Me.ScanProgress.GradientMode = pbar.GaugeThisBar.GradientModeEnum.Horizontal
        Me.ScanProgress.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.None
        resources.ApplyResources(Me.ScanProgress, "ScanProgress")
        Me.ScanProgress.MaxValue = 100
        Me.ScanProgress.Name = "ScanProgress"
        Me.ScanProgress.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.Full
        Me.ScanProgress.OverLayText = ""
        Me.ScanProgress.RoundCorners = False
        Me.ScanProgress.Segmented = False
        Me.ScanProgress.SegmentGap = 1
        Me.ScanProgress.SegmentSize = 6
        Me.ScanProgress.TextAlign = pbar.GaugeThisBar.TextAlignEnum.Left
        Me.ScanProgress.Value = 0
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Name = "Label18"
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        '
        'TheScanTypeLabel
        '
        Me.TheScanTypeLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.TheScanTypeLabel, "TheScanTypeLabel")
        Me.TheScanTypeLabel.Name = "TheScanTypeLabel"
        '
        'PauseScanButton
        '
        Me.PauseScanButton.BackColor = System.Drawing.Color.Transparent
        Me.PauseScanButton.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PauseScanButton, "PauseScanButton")
        Me.PauseScanButton.Name = "PauseScanButton"
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Name = "Label53"
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Name = "Label52"
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Name = "Label51"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        '
        'TrackingDetected
        '
        resources.ApplyResources(Me.TrackingDetected, "TrackingDetected")
        Me.TrackingDetected.BackColor = System.Drawing.Color.Transparent
        Me.TrackingDetected.Name = "TrackingDetected"
        '
        'SuspiciousFilesMain
        '
        resources.ApplyResources(Me.SuspiciousFilesMain, "SuspiciousFilesMain")
        Me.SuspiciousFilesMain.BackColor = System.Drawing.Color.Transparent
        Me.SuspiciousFilesMain.Name = "SuspiciousFilesMain"
        '
        'ThreatsDetected
        '
        resources.ApplyResources(Me.ThreatsDetected, "ThreatsDetected")
        Me.ThreatsDetected.BackColor = System.Drawing.Color.Transparent
        Me.ThreatsDetected.Name = "ThreatsDetected"
        '
        'TheStatus
        '
        Me.TheStatus.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.TheStatus, "TheStatus")
        Me.TheStatus.ForeColor = System.Drawing.Color.Silver
        Me.TheStatus.Name = "TheStatus"
        '
        'ScanPercent
        '
        Me.ScanPercent.AutoEllipsis = True
        Me.ScanPercent.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ScanPercent, "ScanPercent")
        Me.ScanPercent.ForeColor = System.Drawing.Color.Black
        Me.ScanPercent.Name = "ScanPercent"
        '
        'FinishClean
        '
        Me.FinishClean.BackColor = System.Drawing.Color.Transparent
        Me.FinishClean.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.FinishClean, "FinishClean")
        Me.FinishClean.Name = "FinishClean"
        '
        'StopScanButton
        '
        Me.StopScanButton.BackColor = System.Drawing.Color.Transparent
        Me.StopScanButton.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.StopScanButton, "StopScanButton")
        Me.StopScanButton.Name = "StopScanButton"
        '
        'SupportPanel
        '
        Me.SupportPanel.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.SupportPanel, "SupportPanel")
        Me.SupportPanel.Controls.Add(Me.Label28)
        Me.SupportPanel.Controls.Add(Me.Label27)
        Me.SupportPanel.Controls.Add(Me.Label26)
        Me.SupportPanel.Controls.Add(Me.Label10)
        Me.SupportPanel.Controls.Add(Me.Label9)
        Me.SupportPanel.Controls.Add(Me.Label8)
        Me.SupportPanel.Controls.Add(Me.Label7)
        Me.SupportPanel.Controls.Add(Me.Label6)
        Me.SupportPanel.Controls.Add(Me.Label5)
        Me.SupportPanel.Controls.Add(Me.Label4)
        Me.SupportPanel.Controls.Add(Me.Label3)
        Me.SupportPanel.Controls.Add(Me.LearnMoreAboutBP)
        Me.SupportPanel.Controls.Add(Me.ContactSupport)
        Me.SupportPanel.Controls.Add(Me.RenewSub)
        Me.SupportPanel.Controls.Add(Me.InstallID)
        Me.SupportPanel.Name = "SupportPanel"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'LearnMoreAboutBP
        '
        Me.LearnMoreAboutBP.BackColor = System.Drawing.Color.Transparent
        Me.LearnMoreAboutBP.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LearnMoreAboutBP, "LearnMoreAboutBP")
        Me.LearnMoreAboutBP.Name = "LearnMoreAboutBP"
        '
        'ContactSupport
        '
        Me.ContactSupport.BackColor = System.Drawing.Color.Transparent
        Me.ContactSupport.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.ContactSupport, "ContactSupport")
        Me.ContactSupport.Name = "ContactSupport"
        '
        'RenewSub
        '
        Me.RenewSub.BackColor = System.Drawing.Color.Transparent
        Me.RenewSub.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.RenewSub, "RenewSub")
        Me.RenewSub.Name = "RenewSub"
        '
        'InstallID
        '
        Me.InstallID.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.InstallID, "InstallID")
        Me.InstallID.ForeColor = System.Drawing.Color.White
        Me.InstallID.Name = "InstallID"
        '
        'VersionText2
        '
        resources.ApplyResources(Me.VersionText2, "VersionText2")
        Me.VersionText2.BackColor = System.Drawing.Color.Transparent
        Me.VersionText2.ForeColor = System.Drawing.Color.White
        Me.VersionText2.Name = "VersionText2"
        '
        'ThreatPanel
        '
        Me.ThreatPanel.BackColor = System.Drawing.Color.Transparent
        Me.ThreatPanel.BackgroundImage = My.Resources.Resources.FixNowPage
        resources.ApplyResources(Me.ThreatPanel, "ThreatPanel")
        Me.ThreatPanel.Controls.Add(Me.NextClick)
        Me.ThreatPanel.Controls.Add(Me.BackClick)
        Me.ThreatPanel.Controls.Add(Me.CleanupButton)
        Me.ThreatPanel.Controls.Add(Me.ThreatGrid)
        Me.ThreatPanel.Controls.Add(Me.TrackingDetectedSub)
        Me.ThreatPanel.Controls.Add(Me.Label2)
        Me.ThreatPanel.Controls.Add(Me.Label31)
        Me.ThreatPanel.Controls.Add(Me.Label33)
        Me.ThreatPanel.Controls.Add(Me.OfNumbers)
        Me.ThreatPanel.Controls.Add(Me.ThreatsDetectedGrid)
        Me.ThreatPanel.Controls.Add(Me.SuspiciousFiles)
        Me.ThreatPanel.Name = "ThreatPanel"
        '
        'NextClick
        '
        resources.ApplyResources(Me.NextClick, "NextClick")
        Me.NextClick.BackColor = System.Drawing.Color.Transparent
        Me.NextClick.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NextClick.Name = "NextClick"
        '
        'BackClick
        '
        resources.ApplyResources(Me.BackClick, "BackClick")
        Me.BackClick.BackColor = System.Drawing.Color.Transparent
        Me.BackClick.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BackClick.Name = "BackClick"
        '
        'CleanupButton
        '
        Me.CleanupButton.BackColor = System.Drawing.Color.Transparent
        Me.CleanupButton.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CleanupButton, "CleanupButton")
        Me.CleanupButton.Name = "CleanupButton"
        '
        'ThreatGrid
        '
        Me.ThreatGrid.BackColor = System.Drawing.Color.Gray
        Me.ThreatGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.ThreatGrid, "ThreatGrid")
        Me.ThreatGrid.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.ThreatGrid.ExtendLastCol = True
        Me.ThreatGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.ThreatGrid.ForeColor = System.Drawing.Color.Black
        Me.ThreatGrid.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.ThreatGrid.Name = "ThreatGrid"
        Me.ThreatGrid.Rows.Count = 1
        Me.ThreatGrid.Rows.DefaultSize = 17
        Me.ThreatGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ThreatGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.ThreatGrid.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Rows
        Me.ThreatGrid.StyleInfo = resources.GetString("ThreatGrid.StyleInfo")
        '
        'TrackingDetectedSub
        '
        Me.TrackingDetectedSub.AutoEllipsis = True
        resources.ApplyResources(Me.TrackingDetectedSub, "TrackingDetectedSub")
        Me.TrackingDetectedSub.Name = "TrackingDetectedSub"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'OfNumbers
        '
        Me.OfNumbers.AutoEllipsis = True
        resources.ApplyResources(Me.OfNumbers, "OfNumbers")
        Me.OfNumbers.Name = "OfNumbers"
        '
        'ThreatsDetectedGrid
        '
        Me.ThreatsDetectedGrid.AutoEllipsis = True
        resources.ApplyResources(Me.ThreatsDetectedGrid, "ThreatsDetectedGrid")
        Me.ThreatsDetectedGrid.Name = "ThreatsDetectedGrid"
        '
        'SuspiciousFiles
        '
        Me.SuspiciousFiles.AutoEllipsis = True
        resources.ApplyResources(Me.SuspiciousFiles, "SuspiciousFiles")
        Me.SuspiciousFiles.Name = "SuspiciousFiles"
        '
        'NotifierEnabled
        '
        Me.NotifierEnabled.ContextMenuStrip = Me.SysTrayMenu
        resources.ApplyResources(Me.NotifierEnabled, "NotifierEnabled")
        '
        'SysTrayMenu
        '
        Me.SysTrayMenu.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.SysTrayMenu, "SysTrayMenu")
        Me.SysTrayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickScanToolStripMenuItem, Me.FullScanToolStripMenuItem, Me.ToolStripSeparator1, Me.InstallModeMenu, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.Disable_Enable})
        Me.SysTrayMenu.Name = "SysTrayMenu"
        Me.SysTrayMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.SysTrayMenu.ShowCheckMargin = True
        Me.SysTrayMenu.ShowImageMargin = False
        Me.SysTrayMenu.ShowItemToolTips = False
        '
        'QuickScanToolStripMenuItem
        '
        Me.QuickScanToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.QuickScanToolStripMenuItem, "QuickScanToolStripMenuItem")
        Me.QuickScanToolStripMenuItem.ForeColor = System.Drawing.Color.LightGray
        Me.QuickScanToolStripMenuItem.Name = "QuickScanToolStripMenuItem"
        '
        'FullScanToolStripMenuItem
        '
        Me.FullScanToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.FullScanToolStripMenuItem, "FullScanToolStripMenuItem")
        Me.FullScanToolStripMenuItem.ForeColor = System.Drawing.Color.LightGray
        Me.FullScanToolStripMenuItem.Name = "FullScanToolStripMenuItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.BackColor = System.Drawing.Color.SteelBlue
        Me.ToolStripSeparator1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'InstallModeMenu
        '
        Me.InstallModeMenu.BackColor = System.Drawing.Color.Transparent
        Me.InstallModeMenu.CheckOnClick = True
        resources.ApplyResources(Me.InstallModeMenu, "InstallModeMenu")
        Me.InstallModeMenu.ForeColor = System.Drawing.Color.LightGray
        Me.InstallModeMenu.Name = "InstallModeMenu"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.Color.LightGray
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'Disable_Enable
        '
        Me.Disable_Enable.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Disable_Enable, "Disable_Enable")
        Me.Disable_Enable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Disable_Enable.ForeColor = System.Drawing.Color.LightGray
        Me.Disable_Enable.Name = "Disable_Enable"
        '
        'CheckIPC
        '
        Me.CheckIPC.Enabled = True
        '
        'NotifierDisabled
        '
        Me.NotifierDisabled.ContextMenuStrip = Me.SysTrayMenu
        resources.ApplyResources(Me.NotifierDisabled, "NotifierDisabled")
        '
        'NotifierMain
        '
        Me.NotifierMain.ContextMenuStrip = Me.SysTrayMenu
        resources.ApplyResources(Me.NotifierMain, "NotifierMain")
        '
        'AutoEnableTimer
        '
        Me.AutoEnableTimer.Interval = 10000
        '
        'InstallWatcher
        '
        Me.InstallWatcher.Enabled = True
        Me.InstallWatcher.Interval = 250
        '
        'MainImageList
        '
        Me.MainImageList.ImageStream = CType(resources.GetObject("MainImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MainImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MainImageList.Images.SetKeyName(0, "Folder.ico")
        '
        'HideNF
        '
        Me.HideNF.Interval = 20000
        '
        'CheckService
        '
        Me.CheckService.Enabled = True
        Me.CheckService.Interval = 5000
        '
        'EventsMenu
        '
        Me.EventsMenu.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.EventsMenu, "EventsMenu")
        Me.EventsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3})
        Me.EventsMenu.Name = "DetectedThreatsMenu"
        Me.EventsMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.EventsMenu.ShowImageMargin = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.Color.LightGray
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'IsUpdateTime
        '
        Me.IsUpdateTime.Enabled = True
        Me.IsUpdateTime.Interval = 21600000
        '
        'MainSupportButton
        '
        Me.MainSupportButton.BackColor = System.Drawing.Color.Transparent
        Me.MainSupportButton.BackgroundImage = My.Resources.Resources.HelpOff
        resources.ApplyResources(Me.MainSupportButton, "MainSupportButton")
        Me.MainSupportButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainSupportButton.Name = "MainSupportButton"
        Me.MainSupportButton.TabStop = False
        '
        'MainHistoryButton
        '
        Me.MainHistoryButton.BackColor = System.Drawing.Color.Transparent
        Me.MainHistoryButton.BackgroundImage = My.Resources.Resources.historyoFF
        resources.ApplyResources(Me.MainHistoryButton, "MainHistoryButton")
        Me.MainHistoryButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainHistoryButton.Name = "MainHistoryButton"
        Me.MainHistoryButton.TabStop = False
        '
        'MainUpdateButton
        '
        Me.MainUpdateButton.BackColor = System.Drawing.Color.Transparent
        Me.MainUpdateButton.BackgroundImage = My.Resources.Resources.updateOff
        resources.ApplyResources(Me.MainUpdateButton, "MainUpdateButton")
        Me.MainUpdateButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainUpdateButton.Name = "MainUpdateButton"
        Me.MainUpdateButton.TabStop = False
        '
        'MainSettingsButton
        '
        Me.MainSettingsButton.BackColor = System.Drawing.Color.Transparent
        Me.MainSettingsButton.BackgroundImage = My.Resources.Resources.settingsOff
        resources.ApplyResources(Me.MainSettingsButton, "MainSettingsButton")
        Me.MainSettingsButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainSettingsButton.Name = "MainSettingsButton"
        Me.MainSettingsButton.TabStop = False
        '
        'MainScanButton
        '
        Me.MainScanButton.BackColor = System.Drawing.Color.Transparent
        Me.MainScanButton.BackgroundImage = My.Resources.Resources.scanOFF
        resources.ApplyResources(Me.MainScanButton, "MainScanButton")
        Me.MainScanButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainScanButton.Name = "MainScanButton"
        Me.MainScanButton.TabStop = False
        '
        'MainStatusButton
        '
        Me.MainStatusButton.BackColor = System.Drawing.Color.Transparent
        Me.MainStatusButton.BackgroundImage = My.Resources.Resources.statusON
        resources.ApplyResources(Me.MainStatusButton, "MainStatusButton")
        Me.MainStatusButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainStatusButton.Name = "MainStatusButton"
        Me.MainStatusButton.TabStop = False
        '
        'QuarButton
        '
        Me.QuarButton.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.QuarButton, "QuarButton")
        Me.QuarButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.QuarButton.Name = "QuarButton"
        Me.QuarButton.TabStop = False
        '
        'DetectedButton
        '
        Me.DetectedButton.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.DetectedButton, "DetectedButton")
        Me.DetectedButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DetectedButton.Name = "DetectedButton"
        Me.DetectedButton.TabStop = False
        '
        'StatusPanel
        '
        Me.StatusPanel.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.StatusPanel, "StatusPanel")
        Me.StatusPanel.Controls.Add(Me.Label11)
        Me.StatusPanel.Controls.Add(Me.Label24)
        Me.StatusPanel.Controls.Add(Me.Label40)
        Me.StatusPanel.Controls.Add(Me.SubscriptPic)
        Me.StatusPanel.Controls.Add(Me.ProtectionStatusImage)
        Me.StatusPanel.Controls.Add(Me.Label38)
        Me.StatusPanel.Controls.Add(Me.Label39)
        Me.StatusPanel.Controls.Add(Me.Label37)
        Me.StatusPanel.Controls.Add(Me.PurchaseClick)
        Me.StatusPanel.Controls.Add(Me.EnterKey)
        Me.StatusPanel.Controls.Add(Me.Label12)
        Me.StatusPanel.Controls.Add(Me.LastScanText)
        Me.StatusPanel.Controls.Add(Me.LastUpdate)
        Me.StatusPanel.Controls.Add(Me.SubscriptTimeText)
        Me.StatusPanel.Controls.Add(Me.Label1)
        Me.StatusPanel.Controls.Add(Me.PictureBox1)
        Me.StatusPanel.Controls.Add(Me.VersionText)
        Me.StatusPanel.Controls.Add(Me.ProtectionText)
        Me.StatusPanel.Controls.Add(Me.Version)
        Me.StatusPanel.Name = "StatusPanel"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Name = "Label11"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Name = "Label24"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        '
        'SubscriptPic
        '
        Me.SubscriptPic.BackColor = System.Drawing.Color.Transparent
        Me.SubscriptPic.BackgroundImage = My.Resources.Resources.checkSmall
        resources.ApplyResources(Me.SubscriptPic, "SubscriptPic")
        Me.SubscriptPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubscriptPic.Name = "SubscriptPic"
        Me.SubscriptPic.TabStop = False
        '
        'ProtectionStatusImage
        '
        Me.ProtectionStatusImage.BackColor = System.Drawing.Color.Transparent
        Me.ProtectionStatusImage.BackgroundImage = My.Resources.Resources.red_x_small
        resources.ApplyResources(Me.ProtectionStatusImage, "ProtectionStatusImage")
        Me.ProtectionStatusImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProtectionStatusImage.Name = "ProtectionStatusImage"
        Me.ProtectionStatusImage.TabStop = False
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'PurchaseClick
        '
        Me.PurchaseClick.BackColor = System.Drawing.Color.Transparent
        Me.PurchaseClick.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PurchaseClick, "PurchaseClick")
        Me.PurchaseClick.Name = "PurchaseClick"
        '
        'EnterKey
        '
        Me.EnterKey.BackColor = System.Drawing.Color.Transparent
        Me.EnterKey.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.EnterKey, "EnterKey")
        Me.EnterKey.Name = "EnterKey"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'LastScanText
        '
        Me.LastScanText.AutoEllipsis = True
        resources.ApplyResources(Me.LastScanText, "LastScanText")
        Me.LastScanText.BackColor = System.Drawing.Color.Transparent
        Me.LastScanText.ForeColor = System.Drawing.Color.Black
        Me.LastScanText.Name = "LastScanText"
        '
        'LastUpdate
        '
        Me.LastUpdate.AutoEllipsis = True
        resources.ApplyResources(Me.LastUpdate, "LastUpdate")
        Me.LastUpdate.BackColor = System.Drawing.Color.Transparent
        Me.LastUpdate.ForeColor = System.Drawing.Color.Black
        Me.LastUpdate.Name = "LastUpdate"
        '
        'SubscriptTimeText
        '
        Me.SubscriptTimeText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SubscriptTimeText, "SubscriptTimeText")
        Me.SubscriptTimeText.ForeColor = System.Drawing.Color.Black
        Me.SubscriptTimeText.Name = "SubscriptTimeText"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Name = "Label1"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.i_small
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'VersionText
        '
        resources.ApplyResources(Me.VersionText, "VersionText")
        Me.VersionText.ForeColor = System.Drawing.Color.SteelBlue
        Me.VersionText.Name = "VersionText"
        '
        'ProtectionText
        '
        Me.ProtectionText.AutoEllipsis = True
        resources.ApplyResources(Me.ProtectionText, "ProtectionText")
        Me.ProtectionText.BackColor = System.Drawing.Color.Transparent
        Me.ProtectionText.ForeColor = System.Drawing.Color.Black
        Me.ProtectionText.Name = "ProtectionText"
        '
        'Version
        '
        resources.ApplyResources(Me.Version, "Version")
        Me.Version.Name = "Version"
        '
        'FirewallLink
        '
        resources.ApplyResources(Me.FirewallLink, "FirewallLink")
        Me.FirewallLink.ForeColor = System.Drawing.Color.MediumBlue
        Me.FirewallLink.LinkColor = System.Drawing.Color.DimGray
        Me.FirewallLink.Name = "FirewallLink"
        Me.FirewallLink.TabStop = True
        '
        'HeuristicsSwitchLabel
        '
        Me.HeuristicsSwitchLabel.AutoEllipsis = True
        Me.HeuristicsSwitchLabel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.HeuristicsSwitchLabel, "HeuristicsSwitchLabel")
        Me.HeuristicsSwitchLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.HeuristicsSwitchLabel.Name = "HeuristicsSwitchLabel"
        '
        'FirewallSwitchLabel
        '
        Me.FirewallSwitchLabel.AutoEllipsis = True
        Me.FirewallSwitchLabel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.FirewallSwitchLabel, "FirewallSwitchLabel")
        Me.FirewallSwitchLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.FirewallSwitchLabel.Name = "FirewallSwitchLabel"
        '
        'FirewallSwitch
        '
        Me.FirewallSwitch.BackgroundImage = My.Resources.Resources.OnSwitch
        resources.ApplyResources(Me.FirewallSwitch, "FirewallSwitch")
        Me.FirewallSwitch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FirewallSwitch.Name = "FirewallSwitch"
        Me.FirewallSwitch.TabStop = False
        '
        'LastScanLight
        '
        Me.LastScanLight.BackgroundImage = My.Resources.Resources.i_small
        resources.ApplyResources(Me.LastScanLight, "LastScanLight")
        Me.LastScanLight.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastScanLight.Name = "LastScanLight"
        Me.LastScanLight.TabStop = False
        '
        'LastUpdateLight
        '
        Me.LastUpdateLight.BackgroundImage = My.Resources.Resources.i_small
        resources.ApplyResources(Me.LastUpdateLight, "LastUpdateLight")
        Me.LastUpdateLight.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastUpdateLight.Name = "LastUpdateLight"
        Me.LastUpdateLight.TabStop = False
        '
        'ProtectionStatusBig
        '
        resources.ApplyResources(Me.ProtectionStatusBig, "ProtectionStatusBig")
        Me.ProtectionStatusBig.Name = "ProtectionStatusBig"
        Me.ProtectionStatusBig.TabStop = False
        '
        'RealtimeSwitchLabel
        '
        Me.RealtimeSwitchLabel.AutoEllipsis = True
        Me.RealtimeSwitchLabel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.RealtimeSwitchLabel, "RealtimeSwitchLabel")
        Me.RealtimeSwitchLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.RealtimeSwitchLabel.Name = "RealtimeSwitchLabel"
        '
        'CloudSwitchLabel
        '
        Me.CloudSwitchLabel.AutoEllipsis = True
        Me.CloudSwitchLabel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.CloudSwitchLabel, "CloudSwitchLabel")
        Me.CloudSwitchLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.CloudSwitchLabel.Name = "CloudSwitchLabel"
        '
        'QuarFilesTextHome
        '
        Me.QuarFilesTextHome.AutoEllipsis = True
        Me.QuarFilesTextHome.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.QuarFilesTextHome, "QuarFilesTextHome")
        Me.QuarFilesTextHome.ForeColor = System.Drawing.Color.White
        Me.QuarFilesTextHome.Name = "QuarFilesTextHome"
        '
        'RemovedFilesTextHome
        '
        Me.RemovedFilesTextHome.AutoEllipsis = True
        Me.RemovedFilesTextHome.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RemovedFilesTextHome, "RemovedFilesTextHome")
        Me.RemovedFilesTextHome.ForeColor = System.Drawing.Color.White
        Me.RemovedFilesTextHome.Name = "RemovedFilesTextHome"
        '
        'ThreatsDetectedHome
        '
        Me.ThreatsDetectedHome.AutoEllipsis = True
        Me.ThreatsDetectedHome.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ThreatsDetectedHome, "ThreatsDetectedHome")
        Me.ThreatsDetectedHome.ForeColor = System.Drawing.Color.White
        Me.ThreatsDetectedHome.Name = "ThreatsDetectedHome"
        '
        'HeuristicsSwitch
        '
        Me.HeuristicsSwitch.BackColor = System.Drawing.Color.Transparent
        Me.HeuristicsSwitch.BackgroundImage = My.Resources.Resources.OffSwitch
        resources.ApplyResources(Me.HeuristicsSwitch, "HeuristicsSwitch")
        Me.HeuristicsSwitch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HeuristicsSwitch.Name = "HeuristicsSwitch"
        Me.HeuristicsSwitch.TabStop = False
        '
        'RealtimeSwitch
        '
        Me.RealtimeSwitch.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RealtimeSwitch, "RealtimeSwitch")
        Me.RealtimeSwitch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RealtimeSwitch.Name = "RealtimeSwitch"
        Me.RealtimeSwitch.TabStop = False
        '
        'CloudSwitch
        '
        Me.CloudSwitch.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CloudSwitch, "CloudSwitch")
        Me.CloudSwitch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloudSwitch.Name = "CloudSwitch"
        Me.CloudSwitch.TabStop = False
        '
        'SettingsPanel
        '
        Me.SettingsPanel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SettingsPanel, "SettingsPanel")
        Me.SettingsPanel.Controls.Add(Me.SetupGrid)
        Me.SettingsPanel.Name = "SettingsPanel"
        '
        'SetupGrid
        '
        Me.SetupGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.SetupGrid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.SetupGrid.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SetupGrid, "SetupGrid")
        Me.SetupGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.SetupGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SetupGrid.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.SetupGrid.ExtendLastCol = True
        Me.SetupGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.SetupGrid.ForeColor = System.Drawing.Color.Black
        Me.SetupGrid.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.SetupGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.SetupGrid.Name = "SetupGrid"
        Me.SetupGrid.Rows.Count = 0
        Me.SetupGrid.Rows.DefaultSize = 17
        Me.SetupGrid.Rows.Fixed = 0
        Me.SetupGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SetupGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.SetupGrid.ShowSort = False
        Me.SetupGrid.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.SetupGrid.StyleInfo = resources.GetString("SetupGrid.StyleInfo")
        '
        'KeyTimer
        '
        Me.KeyTimer.Enabled = True
        Me.KeyTimer.Interval = 300000
        '
        'UpdatesPanel
        '
        Me.UpdatesPanel.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.UpdatesPanel, "UpdatesPanel")
        Me.UpdatesPanel.Controls.Add(Me.UpdateStatus)
        Me.UpdatesPanel.Controls.Add(Me.Label32)
        Me.UpdatesPanel.Controls.Add(Me.Label30)
        Me.UpdatesPanel.Controls.Add(Me.Label29)
        Me.UpdatesPanel.Controls.Add(Me.Label25)
        Me.UpdatesPanel.Controls.Add(Me.CancelUpdates)
        Me.UpdatesPanel.Controls.Add(Me.Label23)
        Me.UpdatesPanel.Controls.Add(Me.TheLastUpdate)
        Me.UpdatesPanel.Controls.Add(Me.UpdatesOn)
        Me.UpdatesPanel.Controls.Add(Me.CheckingCaption)
        Me.UpdatesPanel.Name = "UpdatesPanel"
        '
        'UpdateStatus
        '
        Me.UpdateStatus.BackColor = System.Drawing.Color.DimGray
        Me.UpdateStatus.BackgroundImage = Nothing
        Me.UpdateStatus.BackgroundImageLayout = Nothing
        Me.UpdateStatus.BorderSides = System.Windows.Forms.Border3DSide.Right
        Me.UpdateStatus.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.UpdateStatus.ContextMenuStrip = Nothing
        Me.UpdateStatus.GradientColor1 = System.Drawing.Color.DodgerBlue
        Me.UpdateStatus.GradientColor2 = System.Drawing.Color.Black
        Me.UpdateStatus.GradientMode = pbar.GaugeThisBar.GradientModeEnum.Horizontal
        Me.UpdateStatus.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.None
        resources.ApplyResources(Me.UpdateStatus, "UpdateStatus")
        Me.UpdateStatus.MaxValue = 100
        Me.UpdateStatus.Name = "UpdateStatus"
        Me.UpdateStatus.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.Full
        Me.UpdateStatus.OverLayText = ""
        Me.UpdateStatus.RoundCorners = False
        Me.UpdateStatus.Segmented = False
        Me.UpdateStatus.SegmentGap = 1
        Me.UpdateStatus.SegmentSize = 6
        Me.UpdateStatus.TextAlign = pbar.GaugeThisBar.TextAlignEnum.Left
        Me.UpdateStatus.Value = 0
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'CancelUpdates
        '
        Me.CancelUpdates.BackColor = System.Drawing.Color.Transparent
        Me.CancelUpdates.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CancelUpdates, "CancelUpdates")
        Me.CancelUpdates.Name = "CancelUpdates"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'TheLastUpdate
        '
        resources.ApplyResources(Me.TheLastUpdate, "TheLastUpdate")
        Me.TheLastUpdate.BackColor = System.Drawing.Color.Transparent
        Me.TheLastUpdate.Name = "TheLastUpdate"
        '
        'UpdatesOn
        '
        resources.ApplyResources(Me.UpdatesOn, "UpdatesOn")
        Me.UpdatesOn.BackColor = System.Drawing.Color.Transparent
        Me.UpdatesOn.Name = "UpdatesOn"
        '
        'CheckingCaption
        '
        resources.ApplyResources(Me.CheckingCaption, "CheckingCaption")
        Me.CheckingCaption.BackColor = System.Drawing.Color.Transparent
        Me.CheckingCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckingCaption.Name = "CheckingCaption"
        '
        'CleanupPanel
        '
        Me.CleanupPanel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CleanupPanel, "CleanupPanel")
        Me.CleanupPanel.Controls.Add(Me.CleanProgress)
        Me.CleanupPanel.Controls.Add(Me.ThreatsQuarantinedText)
        Me.CleanupPanel.Controls.Add(Me.ThreatsRemovedText)
        Me.CleanupPanel.Controls.Add(Me.CleanupActivity)
        Me.CleanupPanel.Controls.Add(Me.RebootPicture)
        Me.CleanupPanel.Controls.Add(Me.Label36)
        Me.CleanupPanel.Controls.Add(Me.RebootMsg)
        Me.CleanupPanel.Controls.Add(Me.CleanupProgress)
        Me.CleanupPanel.Controls.Add(Me.Label35)
        Me.CleanupPanel.Controls.Add(Me.FinishButton)
        Me.CleanupPanel.Controls.Add(Me.RestartPic)
        Me.CleanupPanel.Name = "CleanupPanel"
        '
        'CleanProgress
        '
        Me.CleanProgress.BackColor = System.Drawing.Color.DimGray
        Me.CleanProgress.BackgroundImage = Nothing
        Me.CleanProgress.BackgroundImageLayout = Nothing
        Me.CleanProgress.BorderSides = System.Windows.Forms.Border3DSide.Right
        Me.CleanProgress.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.CleanProgress.ContextMenuStrip = Nothing
        Me.CleanProgress.GradientColor1 = System.Drawing.Color.DodgerBlue
        Me.CleanProgress.GradientColor2 = System.Drawing.Color.Black
        Me.CleanProgress.GradientMode = pbar.GaugeThisBar.GradientModeEnum.Horizontal
        Me.CleanProgress.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.None
        resources.ApplyResources(Me.CleanProgress, "CleanProgress")
        Me.CleanProgress.MaxValue = 100
        Me.CleanProgress.Name = "CleanProgress"
        Me.CleanProgress.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.Full
        Me.CleanProgress.OverLayText = ""
        Me.CleanProgress.RoundCorners = False
        Me.CleanProgress.Segmented = False
        Me.CleanProgress.SegmentGap = 1
        Me.CleanProgress.SegmentSize = 6
        Me.CleanProgress.TextAlign = pbar.GaugeThisBar.TextAlignEnum.Left
        Me.CleanProgress.Value = 0
        '
        'ThreatsQuarantinedText
        '
        resources.ApplyResources(Me.ThreatsQuarantinedText, "ThreatsQuarantinedText")
        Me.ThreatsQuarantinedText.BackColor = System.Drawing.Color.Transparent
        Me.ThreatsQuarantinedText.ForeColor = System.Drawing.Color.Black
        Me.ThreatsQuarantinedText.Name = "ThreatsQuarantinedText"
        '
        'ThreatsRemovedText
        '
        resources.ApplyResources(Me.ThreatsRemovedText, "ThreatsRemovedText")
        Me.ThreatsRemovedText.BackColor = System.Drawing.Color.Transparent
        Me.ThreatsRemovedText.ForeColor = System.Drawing.Color.Black
        Me.ThreatsRemovedText.Name = "ThreatsRemovedText"
        '
        'CleanupActivity
        '
        resources.ApplyResources(Me.CleanupActivity, "CleanupActivity")
        Me.CleanupActivity.Image = My.Resources.Resources.activity
        Me.CleanupActivity.Name = "CleanupActivity"
        Me.CleanupActivity.TabStop = False
        '
        'RebootPicture
        '
        Me.RebootPicture.BackgroundImage = My.Resources.Resources.i_small
        resources.ApplyResources(Me.RebootPicture, "RebootPicture")
        Me.RebootPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.RebootPicture.Name = "RebootPicture"
        Me.RebootPicture.TabStop = False
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Name = "Label36"
        '
        'RebootMsg
        '
        resources.ApplyResources(Me.RebootMsg, "RebootMsg")
        Me.RebootMsg.BackColor = System.Drawing.Color.Transparent
        Me.RebootMsg.Name = "RebootMsg"
        '
        'CleanupProgress
        '
        resources.ApplyResources(Me.CleanupProgress, "CleanupProgress")
        Me.CleanupProgress.BackColor = System.Drawing.Color.Transparent
        Me.CleanupProgress.ForeColor = System.Drawing.Color.Black
        Me.CleanupProgress.Name = "CleanupProgress"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Name = "Label35"
        '
        'FinishButton
        '
        Me.FinishButton.BackColor = System.Drawing.Color.Transparent
        Me.FinishButton.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.FinishButton, "FinishButton")
        Me.FinishButton.Name = "FinishButton"
        '
        'RestartPic
        '
        Me.RestartPic.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RestartPic, "RestartPic")
        Me.RestartPic.Name = "RestartPic"
        '
        'LockdownTimer
        '
        Me.LockdownTimer.Interval = 20000
        '
        'CheckSwitches
        '
        Me.CheckSwitches.Enabled = True
        Me.CheckSwitches.Interval = 3000
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        Me.ToolStripMenuItem6.ForeColor = System.Drawing.Color.SteelBlue
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        Me.ToolStripMenuItem7.ForeColor = System.Drawing.Color.SteelBlue
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        Me.ToolStripMenuItem8.ForeColor = System.Drawing.Color.SteelBlue
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        '
        'IsScanTime
        '
        Me.IsScanTime.Enabled = True
        Me.IsScanTime.Interval = 5000
        '
        'SendToTray
        '
        Me.SendToTray.BackColor = System.Drawing.Color.Transparent
        Me.SendToTray.BackgroundImage = My.Resources.Resources.closenormal
        resources.ApplyResources(Me.SendToTray, "SendToTray")
        Me.SendToTray.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SendToTray.Name = "SendToTray"
        Me.SendToTray.TabStop = False
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Silver
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.Silver
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.Silver
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Silver
        Me.Label16.Name = "Label16"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.Color.Silver
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.ForeColor = System.Drawing.Color.Silver
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.ForeColor = System.Drawing.Color.Silver
        Me.Label21.Name = "Label21"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.Color.Silver
        Me.Label22.Name = "Label22"
        '
        'AdvancedPanel
        '
        Me.AdvancedPanel.BackColor = System.Drawing.Color.Transparent
        Me.AdvancedPanel.BackgroundImage = My.Resources.Resources.HistoryPage
        Me.AdvancedPanel.Controls.Add(Me.WhitelistGrid)
        Me.AdvancedPanel.Controls.Add(Me.WhitelistButton)
        Me.AdvancedPanel.Controls.Add(Me.HistoryButton)
        Me.AdvancedPanel.Controls.Add(Me.QuarantinedGrid)
        Me.AdvancedPanel.Controls.Add(Me.DetectedGrid)
        Me.AdvancedPanel.Controls.Add(Me.QuarButton)
        Me.AdvancedPanel.Controls.Add(Me.DetectedButton)
        resources.ApplyResources(Me.AdvancedPanel, "AdvancedPanel")
        Me.AdvancedPanel.Name = "AdvancedPanel"
        '
        'WhitelistGrid
        '
        Me.WhitelistGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.WhitelistGrid.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.WhitelistGrid, "WhitelistGrid")
        Me.WhitelistGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.WhitelistGrid.ContextMenuStrip = Me.WhitelistgridMenu
        Me.WhitelistGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.WhitelistGrid.DropMode = C1.Win.C1FlexGrid.DropModeEnum.Manual
        Me.WhitelistGrid.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.WhitelistGrid.ExtendLastCol = True
        Me.WhitelistGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.WhitelistGrid.ForeColor = System.Drawing.Color.Black
        Me.WhitelistGrid.Name = "WhitelistGrid"
        Me.WhitelistGrid.Rows.Count = 1
        Me.WhitelistGrid.Rows.DefaultSize = 17
        Me.WhitelistGrid.Rows.MinSize = 22
        Me.WhitelistGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.WhitelistGrid.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.WhitelistGrid.StyleInfo = resources.GetString("WhitelistGrid.StyleInfo")
        '
        'WhitelistgridMenu
        '
        Me.WhitelistgridMenu.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.WhitelistgridMenu, "WhitelistgridMenu")
        Me.WhitelistgridMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveAllRules, Me.RemoveOneRule, Me.ExportToolStripMenuItem, Me.ImportRules, Me.ExportRules})
        Me.WhitelistgridMenu.Name = "WhitelistgridMenu"
        Me.WhitelistgridMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.WhitelistgridMenu.ShowImageMargin = False
        '
        'RemoveAllRules
        '
        Me.RemoveAllRules.ForeColor = System.Drawing.Color.LightGray
        Me.RemoveAllRules.Name = "RemoveAllRules"
        resources.ApplyResources(Me.RemoveAllRules, "RemoveAllRules")
        '
        'RemoveOneRule
        '
        Me.RemoveOneRule.ForeColor = System.Drawing.Color.LightGray
        Me.RemoveOneRule.Name = "RemoveOneRule"
        resources.ApplyResources(Me.RemoveOneRule, "RemoveOneRule")
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        resources.ApplyResources(Me.ExportToolStripMenuItem, "ExportToolStripMenuItem")
        '
        'ImportRules
        '
        Me.ImportRules.ForeColor = System.Drawing.Color.LightGray
        Me.ImportRules.Name = "ImportRules"
        resources.ApplyResources(Me.ImportRules, "ImportRules")
        '
        'ExportRules
        '
        Me.ExportRules.ForeColor = System.Drawing.Color.LightGray
        Me.ExportRules.Name = "ExportRules"
        resources.ApplyResources(Me.ExportRules, "ExportRules")
        '
        'WhitelistButton
        '
        Me.WhitelistButton.BackColor = System.Drawing.Color.Transparent
        Me.WhitelistButton.BackgroundImage = My.Resources.Resources.rulesetOFF
        resources.ApplyResources(Me.WhitelistButton, "WhitelistButton")
        Me.WhitelistButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.WhitelistButton.Name = "WhitelistButton"
        Me.WhitelistButton.TabStop = False
        '
        'HistoryButton
        '
        Me.HistoryButton.BackColor = System.Drawing.Color.Transparent
        Me.HistoryButton.BackgroundImage = My.Resources.Resources.historysOFF
        resources.ApplyResources(Me.HistoryButton, "HistoryButton")
        Me.HistoryButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HistoryButton.Name = "HistoryButton"
        Me.HistoryButton.TabStop = False
        '
        'CheckLanguage
        '
        Me.CheckLanguage.Interval = 2000
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.BackgroundImage = My.Resources.Resources.HomeSkin
        resources.ApplyResources(Me, "$this")
        Me.CausesValidation = False
        Me.ControlBox = False
        Me.Controls.Add(Me.SettingsPanel)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.SendToTray)
        Me.Controls.Add(Me.MainHistoryButton)
        Me.Controls.Add(Me.ThreatsRemoved2)
        Me.Controls.Add(Me.LastScan2)
        Me.Controls.Add(Me.MainSupportButton)
        Me.Controls.Add(Me.ThreatsDetectedHome)
        Me.Controls.Add(Me.VersionText2)
        Me.Controls.Add(Me.CloudSwitchLabel)
        Me.Controls.Add(Me.RealtimeSwitchLabel)
        Me.Controls.Add(Me.RealtimeSwitch)
        Me.Controls.Add(Me.MainUpdateButton)
        Me.Controls.Add(Me.FirewallLink)
        Me.Controls.Add(Me.QuarFilesTextHome)
        Me.Controls.Add(Me.LastScanLight)
        Me.Controls.Add(Me.RemovedFilesTextHome)
        Me.Controls.Add(Me.LastUpdateLight)
        Me.Controls.Add(Me.ProtectionStatusBig)
        Me.Controls.Add(Me.HeuristicsSwitch)
        Me.Controls.Add(Me.FirewallSwitch)
        Me.Controls.Add(Me.HeuristicsSwitchLabel)
        Me.Controls.Add(Me.MainSettingsButton)
        Me.Controls.Add(Me.MainScanButton)
        Me.Controls.Add(Me.MainStatusButton)
        Me.Controls.Add(Me.ThreatPanel)
        Me.Controls.Add(Me.FirewallSwitchLabel)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.CloudSwitch)
        Me.Controls.Add(Me.ScanPanel)
        Me.Controls.Add(Me.SupportPanel)
        Me.Controls.Add(Me.CleanupPanel)
        Me.Controls.Add(Me.AdvancedPanel)
        Me.Controls.Add(Me.UpdatesPanel)
        Me.Controls.Add(Me.SelectScanPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Opacity = 0
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.SelectScanPanel.ResumeLayout(False)
        Me.SelectScanPanel.PerformLayout()
        CType(Me.QuarantinedGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QuarantineMenu.ResumeLayout(False)
        CType(Me.DetectedGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetectedMenu.ResumeLayout(False)
        Me.ScanPanel.ResumeLayout(False)
        Me.ScanPanel.PerformLayout()
        CType(Me.ScanActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SupportPanel.ResumeLayout(False)
        Me.ThreatPanel.ResumeLayout(False)
        Me.ThreatPanel.PerformLayout()
        CType(Me.ThreatGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SysTrayMenu.ResumeLayout(False)
        Me.EventsMenu.ResumeLayout(False)
        CType(Me.MainSupportButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainHistoryButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainUpdateButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainSettingsButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainScanButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainStatusButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuarButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetectedButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        CType(Me.SubscriptPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProtectionStatusImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirewallSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastScanLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastUpdateLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProtectionStatusBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeuristicsSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RealtimeSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CloudSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsPanel.ResumeLayout(False)
        CType(Me.SetupGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UpdatesPanel.ResumeLayout(False)
        Me.UpdatesPanel.PerformLayout()
        Me.CleanupPanel.ResumeLayout(False)
        Me.CleanupPanel.PerformLayout()
        CType(Me.CleanupActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RebootPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SendToTray, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedPanel.ResumeLayout(False)
        CType(Me.WhitelistGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WhitelistgridMenu.ResumeLayout(False)
        CType(Me.WhitelistButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HistoryButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
