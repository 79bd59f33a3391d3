<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AskInstall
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AskInstall))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.AskInstallCompany = New System.Windows.Forms.Label
        Me.AskInstallText = New System.Windows.Forms.Label
        Me.PopText = New System.Windows.Forms.Label
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.TheRiskLabel = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Executable = New System.Windows.Forms.Label
        Me.TheFile = New System.Windows.Forms.Label
        Me.SuspProgram = New System.Windows.Forms.Label
        Me.ThreatPrevented = New System.Windows.Forms.Label
        Me.RiskPIC = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.YesInstall = New System.Windows.Forms.Label
        Me.NoInstall = New System.Windows.Forms.Label
        Me.UploadProgress = New pbar.GaugeThisBar
        Me.CancelScanNow = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RiskPIC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelScanNow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'AskInstallCompany
        '
        Me.AskInstallCompany.AutoEllipsis = True
        Me.AskInstallCompany.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.AskInstallCompany, "AskInstallCompany")
        Me.AskInstallCompany.ForeColor = System.Drawing.Color.White
        Me.AskInstallCompany.Name = "AskInstallCompany"
        '
        'AskInstallText
        '
        Me.AskInstallText.AutoEllipsis = True
        Me.AskInstallText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.AskInstallText, "AskInstallText")
        Me.AskInstallText.ForeColor = System.Drawing.Color.White
        Me.AskInstallText.Name = "AskInstallText"
        '
        'PopText
        '
        Me.PopText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PopText, "PopText")
        Me.PopText.ForeColor = System.Drawing.Color.White
        Me.PopText.Name = "PopText"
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
        'TheRiskLabel
        '
        Me.TheRiskLabel.AutoEllipsis = True
        Me.TheRiskLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.TheRiskLabel, "TheRiskLabel")
        Me.TheRiskLabel.ForeColor = System.Drawing.Color.White
        Me.TheRiskLabel.Name = "TheRiskLabel"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'Executable
        '
        resources.ApplyResources(Me.Executable, "Executable")
        Me.Executable.BackColor = System.Drawing.Color.Transparent
        Me.Executable.ForeColor = System.Drawing.Color.White
        Me.Executable.Name = "Executable"
        '
        'TheFile
        '
        Me.TheFile.AutoEllipsis = True
        Me.TheFile.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.TheFile, "TheFile")
        Me.TheFile.ForeColor = System.Drawing.Color.White
        Me.TheFile.Name = "TheFile"
        '
        'SuspProgram
        '
        Me.SuspProgram.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SuspProgram, "SuspProgram")
        Me.SuspProgram.ForeColor = System.Drawing.Color.Orange
        Me.SuspProgram.Name = "SuspProgram"
        '
        'ThreatPrevented
        '
        Me.ThreatPrevented.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ThreatPrevented, "ThreatPrevented")
        Me.ThreatPrevented.ForeColor = System.Drawing.Color.Orange
        Me.ThreatPrevented.Name = "ThreatPrevented"
        '
        'RiskPIC
        '
        Me.RiskPIC.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RiskPIC, "RiskPIC")
        Me.RiskPIC.Name = "RiskPIC"
        Me.RiskPIC.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Silver
        Me.Label3.Name = "Label3"
        '
        'YesInstall
        '
        Me.YesInstall.BackColor = System.Drawing.Color.Transparent
        Me.YesInstall.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.YesInstall, "YesInstall")
        Me.YesInstall.ForeColor = System.Drawing.Color.Black
        Me.YesInstall.Name = "YesInstall"
        '
        'NoInstall
        '
        Me.NoInstall.BackColor = System.Drawing.Color.Transparent
        Me.NoInstall.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.NoInstall, "NoInstall")
        Me.NoInstall.ForeColor = System.Drawing.Color.Black
        Me.NoInstall.Name = "NoInstall"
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
        Me.UploadProgress.GradientMode = pbar.GaugeThisBar.GradientModeEnum.Horizontally
        Me.UploadProgress.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.Custom
        resources.ApplyResources(Me.UploadProgress, "UploadProgress")
        Me.UploadProgress.MaxValue = 100
        Me.UploadProgress.Name = "UploadProgress"
        Me.UploadProgress.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.None
        Me.UploadProgress.OverLayText = ""
        Me.UploadProgress.RoundCorners = False
        Me.UploadProgress.Segmented = False
        Me.UploadProgress.SegmentGap = 1
        Me.UploadProgress.SegmentSize = 6
        Me.UploadProgress.TextAlign = pbar.GaugeThisBar.TextAlignEnum.Center
        Me.UploadProgress.Value = 0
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'AskInstall
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.BackgroundImage = My.Resources.Resources.PopUpSmall
        Me.Controls.Add(Me.CancelScanNow)
        Me.Controls.Add(Me.UploadProgress)
        Me.Controls.Add(Me.NoInstall)
        Me.Controls.Add(Me.YesInstall)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TheRiskLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Executable)
        Me.Controls.Add(Me.TheFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AskInstallCompany)
        Me.Controls.Add(Me.AskInstallText)
        Me.Controls.Add(Me.PopText)
        Me.Controls.Add(Me.MinimizeButton)
        Me.Controls.Add(Me.RiskPIC)
        Me.Controls.Add(Me.SuspProgram)
        Me.Controls.Add(Me.ThreatPrevented)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "AskInstall"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RiskPIC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelScanNow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AskInstallCompany As System.Windows.Forms.Label
    Friend WithEvents AskInstallText As System.Windows.Forms.Label
    Friend WithEvents PopText As System.Windows.Forms.Label
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents TheRiskLabel As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Executable As System.Windows.Forms.Label
    Friend WithEvents TheFile As System.Windows.Forms.Label
    Friend WithEvents SuspProgram As System.Windows.Forms.Label
    Friend WithEvents ThreatPrevented As System.Windows.Forms.Label
    Friend WithEvents RiskPIC As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents YesInstall As System.Windows.Forms.Label
    Friend WithEvents NoInstall As System.Windows.Forms.Label
    Public WithEvents UploadProgress As pbar.GaugeThisBar
    Friend WithEvents CancelScanNow As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
