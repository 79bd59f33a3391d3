<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnterPassword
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnterPassword))
        Me.ConfirmPassword = New System.Windows.Forms.TextBox
        Me.SubTimeLeft = New System.Windows.Forms.Label
        Me.SubStatsPic = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.BadPassPic = New System.Windows.Forms.PictureBox
        Me.BadPass = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BadPassPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ConfirmPassword
        '
        Me.ConfirmPassword.AccessibleDescription = Nothing
        Me.ConfirmPassword.AccessibleName = Nothing
        resources.ApplyResources(Me.ConfirmPassword, "ConfirmPassword")
        Me.ConfirmPassword.BackgroundImage = Nothing
        Me.ConfirmPassword.Name = "ConfirmPassword"
        '
        'SubTimeLeft
        '
        Me.SubTimeLeft.AccessibleDescription = Nothing
        Me.SubTimeLeft.AccessibleName = Nothing
        resources.ApplyResources(Me.SubTimeLeft, "SubTimeLeft")
        Me.SubTimeLeft.BackColor = System.Drawing.Color.Transparent
        Me.SubTimeLeft.ForeColor = System.Drawing.Color.White
        Me.SubTimeLeft.Name = "SubTimeLeft"
        '
        'SubStatsPic
        '
        Me.SubStatsPic.AccessibleDescription = Nothing
        Me.SubStatsPic.AccessibleName = Nothing
        resources.ApplyResources(Me.SubStatsPic, "SubStatsPic")
        Me.SubStatsPic.BackColor = System.Drawing.Color.Transparent
        Me.SubStatsPic.BackgroundImage = Global.GalveTro.My.Resources.Resources.info38
        Me.SubStatsPic.Font = Nothing
        Me.SubStatsPic.ImageLocation = Nothing
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.TabStop = False
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'MinimizeButton
        '
        Me.MinimizeButton.AccessibleDescription = Nothing
        Me.MinimizeButton.AccessibleName = Nothing
        resources.ApplyResources(Me.MinimizeButton, "MinimizeButton")
        Me.MinimizeButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimizeButton.BackgroundImage = Global.GalveTro.My.Resources.Resources.closenormal
        Me.MinimizeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinimizeButton.Font = Nothing
        Me.MinimizeButton.ImageLocation = Nothing
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.TabStop = False
        '
        'BadPassPic
        '
        Me.BadPassPic.AccessibleDescription = Nothing
        Me.BadPassPic.AccessibleName = Nothing
        resources.ApplyResources(Me.BadPassPic, "BadPassPic")
        Me.BadPassPic.BackColor = System.Drawing.Color.Transparent
        Me.BadPassPic.BackgroundImage = Global.GalveTro.My.Resources.Resources.red_x_small
        Me.BadPassPic.Font = Nothing
        Me.BadPassPic.ImageLocation = Nothing
        Me.BadPassPic.Name = "BadPassPic"
        Me.BadPassPic.TabStop = False
        '
        'BadPass
        '
        Me.BadPass.AccessibleDescription = Nothing
        Me.BadPass.AccessibleName = Nothing
        resources.ApplyResources(Me.BadPass, "BadPass")
        Me.BadPass.BackColor = System.Drawing.Color.Transparent
        Me.BadPass.ForeColor = System.Drawing.Color.White
        Me.BadPass.Name = "BadPass"
        '
        'OK
        '
        Me.OK.AccessibleDescription = Nothing
        Me.OK.AccessibleName = Nothing
        resources.ApplyResources(Me.OK, "OK")
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OK.ForeColor = System.Drawing.Color.Black
        Me.OK.Name = "OK"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'EnterPassword
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.GalveTro.My.Resources.Resources.PopUpSmallBY
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.BadPass)
        Me.Controls.Add(Me.BadPassPic)
        Me.Controls.Add(Me.MinimizeButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SubStatsPic)
        Me.Controls.Add(Me.SubTimeLeft)
        Me.Controls.Add(Me.ConfirmPassword)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "EnterPassword"
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BadPassPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConfirmPassword As System.Windows.Forms.TextBox
    Friend WithEvents SubTimeLeft As System.Windows.Forms.Label
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents BadPassPic As System.Windows.Forms.PictureBox
    Friend WithEvents BadPass As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
