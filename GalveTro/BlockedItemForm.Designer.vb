<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockedItemForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockedItemForm))
        Me.Label4 = New System.Windows.Forms.Label
        Me.Pub = New System.Windows.Forms.Label
        Me.Desc = New System.Windows.Forms.Label
        Me.Executable = New System.Windows.Forms.Label
        Me.PublisherTxt = New System.Windows.Forms.Label
        Me.DescriptionTxt = New System.Windows.Forms.Label
        Me.NotifyTextCaption = New System.Windows.Forms.Label
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.RiskPIC = New System.Windows.Forms.PictureBox
        Me.ThreatPrevented = New System.Windows.Forms.Label
        Me.FileHelp = New System.Windows.Forms.LinkLabel
        Me.HelpPic = New System.Windows.Forms.PictureBox
        Me.SuspProgram = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.NetAttackLabel = New System.Windows.Forms.Label
        Me.ThreatHelp = New System.Windows.Forms.Label
        Me.DenyAppNotify = New System.Windows.Forms.Label
        Me.AllowAppNotify = New System.Windows.Forms.Label
        Me.UploadProgress = New pbar.GaugeThisBar
        Me.CancelScanNow = New System.Windows.Forms.PictureBox
        Me.RiskLabel = New System.Windows.Forms.Label
        Me.NotifiedHappened = New System.Windows.Forms.Label
        Me.LocationHolder = New System.Windows.Forms.Label
        Me.HashHolder = New System.Windows.Forms.Label
        Me.OverrideHolder = New System.Windows.Forms.Label
        Me.CommandLineHolder = New System.Windows.Forms.Label
        Me.ScriptAttack = New System.Windows.Forms.Label
        Me.VulnStop = New System.Windows.Forms.Label
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RiskPIC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HelpPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelScanNow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'Pub
        '
        resources.ApplyResources(Me.Pub, "Pub")
        Me.Pub.BackColor = System.Drawing.Color.Transparent
        Me.Pub.ForeColor = System.Drawing.Color.White
        Me.Pub.Name = "Pub"
        '
        'Desc
        '
        resources.ApplyResources(Me.Desc, "Desc")
        Me.Desc.BackColor = System.Drawing.Color.Transparent
        Me.Desc.ForeColor = System.Drawing.Color.White
        Me.Desc.Name = "Desc"
        '
        'Executable
        '
        resources.ApplyResources(Me.Executable, "Executable")
        Me.Executable.BackColor = System.Drawing.Color.Transparent
        Me.Executable.ForeColor = System.Drawing.Color.White
        Me.Executable.Name = "Executable"
        '
        'PublisherTxt
        '
        Me.PublisherTxt.AutoEllipsis = True
        Me.PublisherTxt.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PublisherTxt, "PublisherTxt")
        Me.PublisherTxt.ForeColor = System.Drawing.Color.White
        Me.PublisherTxt.Name = "PublisherTxt"
        '
        'DescriptionTxt
        '
        Me.DescriptionTxt.AutoEllipsis = True
        Me.DescriptionTxt.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.DescriptionTxt, "DescriptionTxt")
        Me.DescriptionTxt.ForeColor = System.Drawing.Color.White
        Me.DescriptionTxt.Name = "DescriptionTxt"
        '
        'NotifyTextCaption
        '
        Me.NotifyTextCaption.AutoEllipsis = True
        Me.NotifyTextCaption.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NotifyTextCaption, "NotifyTextCaption")
        Me.NotifyTextCaption.ForeColor = System.Drawing.Color.White
        Me.NotifyTextCaption.Name = "NotifyTextCaption"
        '
        'MinimizeButton
        '
        Me.MinimizeButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimizeButton.BackgroundImage = My.Resources.Resources.closenormal
        resources.ApplyResources(Me.MinimizeButton, "MinimizeButton")
        Me.MinimizeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.TabStop = False
        '
        'RiskPIC
        '
        Me.RiskPIC.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RiskPIC, "RiskPIC")
        Me.RiskPIC.Name = "RiskPIC"
        Me.RiskPIC.TabStop = False
        '
        'ThreatPrevented
        '
        Me.ThreatPrevented.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ThreatPrevented, "ThreatPrevented")
        Me.ThreatPrevented.ForeColor = System.Drawing.Color.Orange
        Me.ThreatPrevented.Name = "ThreatPrevented"
        '
        'FileHelp
        '
        Me.FileHelp.ActiveLinkColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.FileHelp, "FileHelp")
        Me.FileHelp.BackColor = System.Drawing.Color.Transparent
        Me.FileHelp.LinkColor = System.Drawing.Color.White
        Me.FileHelp.Name = "FileHelp"
        Me.FileHelp.TabStop = True
        '
        'HelpPic
        '
        Me.HelpPic.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.HelpPic, "HelpPic")
        Me.HelpPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPic.Name = "HelpPic"
        Me.HelpPic.TabStop = False
        '
        'SuspProgram
        '
        Me.SuspProgram.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SuspProgram, "SuspProgram")
        Me.SuspProgram.ForeColor = System.Drawing.Color.Orange
        Me.SuspProgram.Name = "SuspProgram"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Name = "Label1"
        '
        'NetAttackLabel
        '
        Me.NetAttackLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NetAttackLabel, "NetAttackLabel")
        Me.NetAttackLabel.ForeColor = System.Drawing.Color.Orange
        Me.NetAttackLabel.Name = "NetAttackLabel"
        '
        'ThreatHelp
        '
        Me.ThreatHelp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ThreatHelp, "ThreatHelp")
        Me.ThreatHelp.ForeColor = System.Drawing.Color.Black
        Me.ThreatHelp.Name = "ThreatHelp"
        '
        'DenyAppNotify
        '
        Me.DenyAppNotify.BackColor = System.Drawing.Color.Transparent
        Me.DenyAppNotify.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.DenyAppNotify, "DenyAppNotify")
        Me.DenyAppNotify.ForeColor = System.Drawing.Color.Black
        Me.DenyAppNotify.Name = "DenyAppNotify"
        '
        'AllowAppNotify
        '
        Me.AllowAppNotify.BackColor = System.Drawing.Color.Transparent
        Me.AllowAppNotify.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.AllowAppNotify, "AllowAppNotify")
        Me.AllowAppNotify.ForeColor = System.Drawing.Color.Black
        Me.AllowAppNotify.Name = "AllowAppNotify"
        '
        'UploadProgress
        '
        Me.UploadProgress.BackColor = System.Drawing.Color.DarkGray
        Me.UploadProgress.BackgroundImage = Nothing
        Me.UploadProgress.BackgroundImageLayout = Nothing
        Me.UploadProgress.BorderSides = System.Windows.Forms.Border3DSide.All
        Me.UploadProgress.BorderStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.UploadProgress.ContextMenuStrip = Nothing
        Me.UploadProgress.GradientColor1 = System.Drawing.Color.DodgerBlue
        Me.UploadProgress.GradientColor2 = System.Drawing.Color.Black
        Me.UploadProgress.GradientMode = pbar.GaugeThisBar.GradientModeEnum.LeftToRight
        Me.UploadProgress.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.SmoothBlue
        resources.ApplyResources(Me.UploadProgress, "UploadProgress")
        Me.UploadProgress.MaxValue = 100
        Me.UploadProgress.Name = "UploadProgress"
        Me.UploadProgress.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.Solid
        Me.UploadProgress.OverLayText = ""
        Me.UploadProgress.RoundCorners = False
        Me.UploadProgress.Segmented = False
        Me.UploadProgress.SegmentGap = 1
        Me.UploadProgress.SegmentSize = 6
        Me.UploadProgress.TextAlign = pbar.GaugeThisBar.TextAlignEnum.CenterCenter
        Me.UploadProgress.Value = 50
        '
        'CancelScanNow
        '
        Me.CancelScanNow.BackColor = System.Drawing.Color.Transparent
        Me.CancelScanNow.BackgroundImage = My.Resources.Resources.smallFoundBug
        resources.ApplyResources(Me.CancelScanNow, "CancelScanNow")
        Me.CancelScanNow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelScanNow.Name = "CancelScanNow"
        Me.CancelScanNow.TabStop = False
        '
        'RiskLabel
        '
        Me.RiskLabel.AutoEllipsis = True
        Me.RiskLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RiskLabel, "RiskLabel")
        Me.RiskLabel.ForeColor = System.Drawing.Color.White
        Me.RiskLabel.Name = "RiskLabel"
        '
        'NotifiedHappened
        '
        resources.ApplyResources(Me.NotifiedHappened, "NotifiedHappened")
        Me.NotifiedHappened.ForeColor = System.Drawing.Color.White
        Me.NotifiedHappened.Name = "NotifiedHappened"
        '
        'LocationHolder
        '
        resources.ApplyResources(Me.LocationHolder, "LocationHolder")
        Me.LocationHolder.ForeColor = System.Drawing.Color.White
        Me.LocationHolder.Name = "LocationHolder"
        '
        'HashHolder
        '
        resources.ApplyResources(Me.HashHolder, "HashHolder")
        Me.HashHolder.ForeColor = System.Drawing.Color.White
        Me.HashHolder.Name = "HashHolder"
        '
        'OverrideHolder
        '
        resources.ApplyResources(Me.OverrideHolder, "OverrideHolder")
        Me.OverrideHolder.ForeColor = System.Drawing.Color.White
        Me.OverrideHolder.Name = "OverrideHolder"
        '
        'CommandLineHolder
        '
        resources.ApplyResources(Me.CommandLineHolder, "CommandLineHolder")
        Me.CommandLineHolder.ForeColor = System.Drawing.Color.White
        Me.CommandLineHolder.Name = "CommandLineHolder"
        '
        'ScriptAttack
        '
        Me.ScriptAttack.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ScriptAttack, "ScriptAttack")
        Me.ScriptAttack.ForeColor = System.Drawing.Color.Orange
        Me.ScriptAttack.Name = "ScriptAttack"
        '
        'VulnStop
        '
        Me.VulnStop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.VulnStop, "VulnStop")
        Me.VulnStop.ForeColor = System.Drawing.Color.Orange
        Me.VulnStop.Name = "VulnStop"
        '
        'BlockedItemForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.BackgroundImage = My.Resources.Resources.PopUpSmall
        Me.ControlBox = False
        Me.Controls.Add(Me.CancelScanNow)
        Me.Controls.Add(Me.UploadProgress)
        Me.Controls.Add(Me.DenyAppNotify)
        Me.Controls.Add(Me.AllowAppNotify)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HelpPic)
        Me.Controls.Add(Me.FileHelp)
        Me.Controls.Add(Me.RiskLabel)
        Me.Controls.Add(Me.RiskPIC)
        Me.Controls.Add(Me.MinimizeButton)
        Me.Controls.Add(Me.CommandLineHolder)
        Me.Controls.Add(Me.OverrideHolder)
        Me.Controls.Add(Me.HashHolder)
        Me.Controls.Add(Me.LocationHolder)
        Me.Controls.Add(Me.NotifiedHappened)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Pub)
        Me.Controls.Add(Me.Desc)
        Me.Controls.Add(Me.Executable)
        Me.Controls.Add(Me.PublisherTxt)
        Me.Controls.Add(Me.DescriptionTxt)
        Me.Controls.Add(Me.NotifyTextCaption)
        Me.Controls.Add(Me.ThreatHelp)
        Me.Controls.Add(Me.ScriptAttack)
        Me.Controls.Add(Me.NetAttackLabel)
        Me.Controls.Add(Me.SuspProgram)
        Me.Controls.Add(Me.ThreatPrevented)
        Me.Controls.Add(Me.VulnStop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BlockedItemForm"
        Me.Opacity = 0.01
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RiskPIC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HelpPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelScanNow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Pub As System.Windows.Forms.Label
    Friend WithEvents Desc As System.Windows.Forms.Label
    Friend WithEvents Executable As System.Windows.Forms.Label
    Friend WithEvents PublisherTxt As System.Windows.Forms.Label
    Friend WithEvents DescriptionTxt As System.Windows.Forms.Label
    Friend WithEvents NotifyTextCaption As System.Windows.Forms.Label
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents RiskPIC As System.Windows.Forms.PictureBox
    Friend WithEvents ThreatPrevented As System.Windows.Forms.Label
    Friend WithEvents FileHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents HelpPic As System.Windows.Forms.PictureBox
    Friend WithEvents SuspProgram As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NetAttackLabel As System.Windows.Forms.Label
    Friend WithEvents ThreatHelp As System.Windows.Forms.Label
    Friend WithEvents DenyAppNotify As System.Windows.Forms.Label
    Friend WithEvents AllowAppNotify As System.Windows.Forms.Label
    Public WithEvents UploadProgress As pbar.GaugeThisBar
    Friend WithEvents CancelScanNow As System.Windows.Forms.PictureBox
    Friend WithEvents RiskLabel As System.Windows.Forms.Label
    Public WithEvents NotifiedHappened As System.Windows.Forms.Label
    Public WithEvents LocationHolder As System.Windows.Forms.Label
    Public WithEvents HashHolder As System.Windows.Forms.Label
    Public WithEvents OverrideHolder As System.Windows.Forms.Label
    Public WithEvents CommandLineHolder As System.Windows.Forms.Label
    Friend WithEvents ScriptAttack As System.Windows.Forms.Label
    Friend WithEvents VulnStop As System.Windows.Forms.Label
End Class
