<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirstRunForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FirstRunForm))
        Me.ProgTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NoInternet = New System.Windows.Forms.Label()
        Me.FirstRunMainPanel = New System.Windows.Forms.Panel()
        Me.FirstRunProgress = New pbar.GaugeThisBar()
        Me.CleanupActivity = New System.Windows.Forms.PictureBox()
        Me.TheSteps = New System.Windows.Forms.Label()
        Me.BackgroundContinue = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NoInternetPanel = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SubStatsPic = New System.Windows.Forms.PictureBox()
        Me.OptionPanel = New System.Windows.Forms.Panel()
        Me.AllowAppNotify = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NoDisplay = New System.Windows.Forms.RadioButton()
        Me.YesDisplay = New System.Windows.Forms.RadioButton()
        Me.FirstRunMainPanel.SuspendLayout()
        CType(Me.CleanupActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NoInternetPanel.SuspendLayout()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgTimer
        '
        Me.ProgTimer.Enabled = True
        Me.ProgTimer.Interval = 500
        '
        'NoInternet
        '
        Me.NoInternet.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NoInternet, "NoInternet")
        Me.NoInternet.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.NoInternet.Name = "NoInternet"
        '
        'FirstRunMainPanel
        '
        Me.FirstRunMainPanel.BackColor = System.Drawing.Color.Transparent
        Me.FirstRunMainPanel.Controls.Add(Me.FirstRunProgress)
        Me.FirstRunMainPanel.Controls.Add(Me.CleanupActivity)
        Me.FirstRunMainPanel.Controls.Add(Me.TheSteps)
        Me.FirstRunMainPanel.Controls.Add(Me.BackgroundContinue)
        Me.FirstRunMainPanel.Controls.Add(Me.Label2)
        Me.FirstRunMainPanel.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.FirstRunMainPanel, "FirstRunMainPanel")
        Me.FirstRunMainPanel.Name = "FirstRunMainPanel"
        '
        'FirstRunProgress
        '
        Me.FirstRunProgress.BackColor = System.Drawing.Color.DimGray
        Me.FirstRunProgress.BackgroundImage = Nothing
        Me.FirstRunProgress.BackgroundImageLayout = Nothing
        Me.FirstRunProgress.BorderSides = System.Windows.Forms.Border3DSide.Right
        Me.FirstRunProgress.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.FirstRunProgress.ContextMenuStrip = Nothing
        Me.FirstRunProgress.GradientColor1 = System.Drawing.Color.DodgerBlue
        Me.FirstRunProgress.GradientColor2 = System.Drawing.Color.Black
        Me.FirstRunProgress.GradientMode = pbar.GaugeThisBar.GradientModeEnum.TopToBottom
        Me.FirstRunProgress.GradientPreset = pbar.GaugeThisBar.GradientPresetEnum.Vista
        resources.ApplyResources(Me.FirstRunProgress, "FirstRunProgress")
        Me.FirstRunProgress.MaxValue = 100
        Me.FirstRunProgress.Name = "FirstRunProgress"
        Me.FirstRunProgress.OverlayStyle = pbar.GaugeThisBar.OverlayStyleEnum.None
        Me.FirstRunProgress.OverLayText = Nothing
        Me.FirstRunProgress.RoundCorners = False
        Me.FirstRunProgress.Segmented = False
        Me.FirstRunProgress.SegmentGap = 1
        Me.FirstRunProgress.SegmentSize = 6
        Me.FirstRunProgress.TextAlign = pbar.GaugeThisBar.TextAlignEnum.Pull
        Me.FirstRunProgress.Value = 0
        '
        'CleanupActivity
        '
        resources.ApplyResources(Me.CleanupActivity, "CleanupActivity")
        Me.CleanupActivity.Image = My.Resources.Resources.activity
        Me.CleanupActivity.Name = "CleanupActivity"
        Me.CleanupActivity.TabStop = False
        '
        'TheSteps
        '
        resources.ApplyResources(Me.TheSteps, "TheSteps")
        Me.TheSteps.BackColor = System.Drawing.Color.Transparent
        Me.TheSteps.ForeColor = System.Drawing.Color.White
        Me.TheSteps.Name = "TheSteps"
        '
        'BackgroundContinue
        '
        resources.ApplyResources(Me.BackgroundContinue, "BackgroundContinue")
        Me.BackgroundContinue.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundContinue.LinkColor = System.Drawing.Color.White
        Me.BackgroundContinue.Name = "BackgroundContinue"
        Me.BackgroundContinue.TabStop = True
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
        'NoInternetPanel
        '
        Me.NoInternetPanel.BackColor = System.Drawing.Color.Transparent
        Me.NoInternetPanel.Controls.Add(Me.Label5)
        Me.NoInternetPanel.Controls.Add(Me.SubStatsPic)
        Me.NoInternetPanel.Controls.Add(Me.NoInternet)
        resources.ApplyResources(Me.NoInternetPanel, "NoInternetPanel")
        Me.NoInternetPanel.Name = "NoInternetPanel"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'SubStatsPic
        '
        Me.SubStatsPic.BackColor = System.Drawing.Color.Transparent
        Me.SubStatsPic.BackgroundImage = My.Resources.Resources.alert38
        resources.ApplyResources(Me.SubStatsPic, "SubStatsPic")
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.TabStop = False
        '
        'OptionPanel
        '
        Me.OptionPanel.BackColor = System.Drawing.Color.Transparent
        Me.OptionPanel.Controls.Add(Me.AllowAppNotify)
        Me.OptionPanel.Controls.Add(Me.PictureBox1)
        Me.OptionPanel.Controls.Add(Me.Label4)
        Me.OptionPanel.Controls.Add(Me.Label3)
        Me.OptionPanel.Controls.Add(Me.NoDisplay)
        Me.OptionPanel.Controls.Add(Me.YesDisplay)
        resources.ApplyResources(Me.OptionPanel, "OptionPanel")
        Me.OptionPanel.Name = "OptionPanel"
        '
        'AllowAppNotify
        '
        Me.AllowAppNotify.BackColor = System.Drawing.Color.Transparent
        Me.AllowAppNotify.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.AllowAppNotify, "AllowAppNotify")
        Me.AllowAppNotify.ForeColor = System.Drawing.Color.Black
        Me.AllowAppNotify.Name = "AllowAppNotify"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.info38
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'NoDisplay
        '
        resources.ApplyResources(Me.NoDisplay, "NoDisplay")
        Me.NoDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NoDisplay.ForeColor = System.Drawing.Color.White
        Me.NoDisplay.Name = "NoDisplay"
        Me.NoDisplay.UseVisualStyleBackColor = True
        '
        'YesDisplay
        '
        resources.ApplyResources(Me.YesDisplay, "YesDisplay")
        Me.YesDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.YesDisplay.ForeColor = System.Drawing.Color.White
        Me.YesDisplay.Name = "YesDisplay"
        Me.YesDisplay.UseVisualStyleBackColor = True
        '
        'FirstRunForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.PopUpLong1B
        Me.ControlBox = False
        Me.Controls.Add(Me.OptionPanel)
        Me.Controls.Add(Me.NoInternetPanel)
        Me.Controls.Add(Me.FirstRunMainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "FirstRunForm"
        Me.TopMost = True
        Me.FirstRunMainPanel.ResumeLayout(False)
        Me.FirstRunMainPanel.PerformLayout()
        CType(Me.CleanupActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NoInternetPanel.ResumeLayout(False)
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionPanel.ResumeLayout(False)
        Me.OptionPanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgTimer As System.Windows.Forms.Timer
    Friend WithEvents NoInternet As System.Windows.Forms.Label
    Friend WithEvents FirstRunMainPanel As System.Windows.Forms.Panel
    Friend WithEvents NoInternetPanel As System.Windows.Forms.Panel
    Friend WithEvents TheSteps As System.Windows.Forms.Label
    Friend WithEvents BackgroundContinue As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents CleanupActivity As System.Windows.Forms.PictureBox
    Friend WithEvents OptionPanel As System.Windows.Forms.Panel
    Friend WithEvents NoDisplay As System.Windows.Forms.RadioButton
    Friend WithEvents YesDisplay As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents AllowAppNotify As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FirstRunProgress As pbar.GaugeThisBar
End Class
