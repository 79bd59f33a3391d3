<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WhitelistAddStatus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WhitelistAddStatus))
        Me.CancelWhitelistAdd = New System.Windows.Forms.Label
        Me.WhiteProgress = New pbar.GaugeThisBar
        Me.CleanupActivity = New System.Windows.Forms.PictureBox
        Me.WhiteStatus = New System.Windows.Forms.Label
        Me.VirusScanEachFile = New System.Windows.Forms.CheckBox
        CType(Me.CleanupActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelWhitelistAdd
        '
        resources.ApplyResources(Me.CancelWhitelistAdd, "CancelWhitelistAdd")
        Me.CancelWhitelistAdd.BackColor = System.Drawing.Color.Transparent
        Me.CancelWhitelistAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelWhitelistAdd.ForeColor = System.Drawing.Color.Black
        Me.CancelWhitelistAdd.Name = "CancelWhitelistAdd"
        '
        'WhiteProgress
        '
        resources.ApplyResources(Me.WhiteProgress, "WhiteProgress")
        Me.WhiteProgress.BackColor = System.Drawing.Color.DimGray
        Me.WhiteProgress.BackgroundImage = Nothing
        Me.WhiteProgress.BackgroundImageLayout = Nothing
        Me.WhiteProgress.BorderSides = System.Windows.Forms.Border3DSide.Right
        Me.WhiteProgress.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.WhiteProgress.ContextMenuStrip = Nothing
        Me.WhiteProgress.GradientColor1 = System.Drawing.Color.DodgerBlue
        Me.WhiteProgress.GradientColor2 = System.Drawing.Color.Black
        Me.WhiteProgress.GradientMode = pbar.GaugeThisBar.GradientModeEnum.Horizontal
        Me.WhiteProgress.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.Custom
        Me.WhiteProgress.MaxValue = 100
        Me.WhiteProgress.Name = "WhiteProgress"
        Me.WhiteProgress.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.Blended
        Me.WhiteProgress.OverLayText = ""
        Me.WhiteProgress.RoundCorners = False
        Me.WhiteProgress.Segmented = False
        Me.WhiteProgress.SegmentGap = 1
        Me.WhiteProgress.SegmentSize = 6
        Me.WhiteProgress.TextAlign = pbar.GaugeThisBar.TextAlignEnum.Center
        Me.WhiteProgress.Value = 0
        '
        'CleanupActivity
        '
        resources.ApplyResources(Me.CleanupActivity, "CleanupActivity")
        Me.CleanupActivity.BackColor = System.Drawing.Color.Transparent
        Me.CleanupActivity.Image = My.Resources.activity
        Me.CleanupActivity.Name = "CleanupActivity"
        Me.CleanupActivity.TabStop = False
        '
        'WhiteStatus
        '
        resources.ApplyResources(Me.WhiteStatus, "WhiteStatus")
        Me.WhiteStatus.AutoEllipsis = True
        Me.WhiteStatus.BackColor = System.Drawing.Color.Transparent
        Me.WhiteStatus.Name = "WhiteStatus"
        '
        'VirusScanEachFile
        '
        resources.ApplyResources(Me.VirusScanEachFile, "VirusScanEachFile")
        Me.VirusScanEachFile.BackColor = System.Drawing.Color.Transparent
        Me.VirusScanEachFile.Checked = True
        Me.VirusScanEachFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VirusScanEachFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VirusScanEachFile.Name = "VirusScanEachFile"
        Me.VirusScanEachFile.UseVisualStyleBackColor = False
        '
        'WhitelistAddStatus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.PopUpLong1B
        Me.Controls.Add(Me.VirusScanEachFile)
        Me.Controls.Add(Me.WhiteStatus)
        Me.Controls.Add(Me.CleanupActivity)
        Me.Controls.Add(Me.WhiteProgress)
        Me.Controls.Add(Me.CancelWhitelistAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "WhitelistAddStatus"
        CType(Me.CleanupActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelWhitelistAdd As System.Windows.Forms.Label
    Friend WithEvents WhiteProgress As pbar.GaugeThisBar
    Friend WithEvents CleanupActivity As System.Windows.Forms.PictureBox
    Friend WithEvents WhiteStatus As System.Windows.Forms.Label
    Friend WithEvents VirusScanEachFile As System.Windows.Forms.CheckBox
End Class
