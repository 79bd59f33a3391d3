<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurePassword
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigurePassword))
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.PasswordEnabled = New System.Windows.Forms.CheckBox
        Me.Password = New System.Windows.Forms.TextBox
        Me.ConfirmPassword = New System.Windows.Forms.TextBox
        Me.SubTimeLeft = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BadPass = New System.Windows.Forms.Label
        Me.BadPassPic = New System.Windows.Forms.PictureBox
        Me.OK = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BadPassPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MinimizeButton
        '
        Me.MinimizeButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimizeButton.BackgroundImage = Global.GalveTro.My.Resources.Resources.closenormal
        resources.ApplyResources(Me.MinimizeButton, "MinimizeButton")
        Me.MinimizeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.TabStop = False
        '
        'PasswordEnabled
        '
        resources.ApplyResources(Me.PasswordEnabled, "PasswordEnabled")
        Me.PasswordEnabled.BackColor = System.Drawing.Color.Transparent
        Me.PasswordEnabled.Checked = True
        Me.PasswordEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PasswordEnabled.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PasswordEnabled.ForeColor = System.Drawing.Color.White
        Me.PasswordEnabled.Name = "PasswordEnabled"
        Me.PasswordEnabled.UseVisualStyleBackColor = False
        '
        'Password
        '
        resources.ApplyResources(Me.Password, "Password")
        Me.Password.Name = "Password"
        '
        'ConfirmPassword
        '
        resources.ApplyResources(Me.ConfirmPassword, "ConfirmPassword")
        Me.ConfirmPassword.Name = "ConfirmPassword"
        '
        'SubTimeLeft
        '
        resources.ApplyResources(Me.SubTimeLeft, "SubTimeLeft")
        Me.SubTimeLeft.BackColor = System.Drawing.Color.Transparent
        Me.SubTimeLeft.ForeColor = System.Drawing.Color.White
        Me.SubTimeLeft.Name = "SubTimeLeft"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Silver
        Me.Label3.Name = "Label3"
        '
        'BadPass
        '
        resources.ApplyResources(Me.BadPass, "BadPass")
        Me.BadPass.BackColor = System.Drawing.Color.Transparent
        Me.BadPass.ForeColor = System.Drawing.Color.White
        Me.BadPass.Name = "BadPass"
        '
        'BadPassPic
        '
        Me.BadPassPic.BackColor = System.Drawing.Color.Transparent
        Me.BadPassPic.BackgroundImage = Global.GalveTro.My.Resources.Resources.red_x_small
        resources.ApplyResources(Me.BadPassPic, "BadPassPic")
        Me.BadPassPic.Name = "BadPassPic"
        Me.BadPassPic.TabStop = False
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.OK, "OK")
        Me.OK.ForeColor = System.Drawing.Color.Black
        Me.OK.Name = "OK"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'ConfigurePassword
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.GalveTro.My.Resources.Resources.PopUpMed
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.BadPass)
        Me.Controls.Add(Me.BadPassPic)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SubTimeLeft)
        Me.Controls.Add(Me.ConfirmPassword)
        Me.Controls.Add(Me.Password)
        Me.Controls.Add(Me.PasswordEnabled)
        Me.Controls.Add(Me.MinimizeButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ConfigurePassword"
        Me.ShowInTaskbar = False
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BadPassPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents PasswordEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents ConfirmPassword As System.Windows.Forms.TextBox
    Friend WithEvents SubTimeLeft As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BadPass As System.Windows.Forms.Label
    Friend WithEvents BadPassPic As System.Windows.Forms.PictureBox
    Friend WithEvents OK As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
