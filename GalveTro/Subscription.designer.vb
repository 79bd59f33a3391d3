<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Subscription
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Subscription))
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.SubStatsPic = New System.Windows.Forms.PictureBox
        Me.SubTimeLeft = New System.Windows.Forms.Label
        Me.HaveAKey = New System.Windows.Forms.Label
        Me.SubscriptTimeText = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.BuyNow = New System.Windows.Forms.Label
        Me.Later = New System.Windows.Forms.Label
        Me.IHaveASerial = New System.Windows.Forms.LinkLabel
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MinimizeButton
        '
        Me.MinimizeButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimizeButton.BackgroundImage = My.Resources.closenormal
        resources.ApplyResources(Me.MinimizeButton, "MinimizeButton")
        Me.MinimizeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.TabStop = False
        '
        'SubStatsPic
        '
        Me.SubStatsPic.BackColor = System.Drawing.Color.Transparent
        Me.SubStatsPic.BackgroundImage = My.Resources.alert38
        resources.ApplyResources(Me.SubStatsPic, "SubStatsPic")
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.TabStop = False
        '
        'SubTimeLeft
        '
        Me.SubTimeLeft.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SubTimeLeft, "SubTimeLeft")
        Me.SubTimeLeft.ForeColor = System.Drawing.Color.White
        Me.SubTimeLeft.Name = "SubTimeLeft"
        '
        'HaveAKey
        '
        Me.HaveAKey.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.HaveAKey, "HaveAKey")
        Me.HaveAKey.ForeColor = System.Drawing.Color.White
        Me.HaveAKey.Name = "HaveAKey"
        '
        'SubscriptTimeText
        '
        resources.ApplyResources(Me.SubscriptTimeText, "SubscriptTimeText")
        Me.SubscriptTimeText.BackColor = System.Drawing.Color.Transparent
        Me.SubscriptTimeText.ForeColor = System.Drawing.Color.White
        Me.SubscriptTimeText.LinkColor = System.Drawing.Color.White
        Me.SubscriptTimeText.Name = "SubscriptTimeText"
        Me.SubscriptTimeText.TabStop = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Name = "Label2"
        '
        'BuyNow
        '
        Me.BuyNow.BackColor = System.Drawing.Color.Transparent
        Me.BuyNow.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.BuyNow, "BuyNow")
        Me.BuyNow.ForeColor = System.Drawing.Color.Black
        Me.BuyNow.Name = "BuyNow"
        '
        'Later
        '
        Me.Later.BackColor = System.Drawing.Color.Transparent
        Me.Later.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Later, "Later")
        Me.Later.ForeColor = System.Drawing.Color.Black
        Me.Later.Name = "Later"
        '
        'IHaveASerial
        '
        resources.ApplyResources(Me.IHaveASerial, "IHaveASerial")
        Me.IHaveASerial.BackColor = System.Drawing.Color.Transparent
        Me.IHaveASerial.ForeColor = System.Drawing.Color.White
        Me.IHaveASerial.LinkColor = System.Drawing.Color.White
        Me.IHaveASerial.Name = "IHaveASerial"
        Me.IHaveASerial.TabStop = True
        '
        'Subscription
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.PopUpSmall2B
        Me.ControlBox = False
        Me.Controls.Add(Me.IHaveASerial)
        Me.Controls.Add(Me.Later)
        Me.Controls.Add(Me.BuyNow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SubTimeLeft)
        Me.Controls.Add(Me.SubscriptTimeText)
        Me.Controls.Add(Me.HaveAKey)
        Me.Controls.Add(Me.SubStatsPic)
        Me.Controls.Add(Me.MinimizeButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Subscription"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents SubTimeLeft As System.Windows.Forms.Label
    Friend WithEvents HaveAKey As System.Windows.Forms.Label
    Friend WithEvents SubscriptTimeText As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BuyNow As System.Windows.Forms.Label
    Friend WithEvents Later As System.Windows.Forms.Label
    Friend WithEvents IHaveASerial As System.Windows.Forms.LinkLabel
End Class
