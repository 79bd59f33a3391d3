<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HelpForm))
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.HelpText1 = New System.Windows.Forms.Label
        Me.SubStatsPic = New System.Windows.Forms.PictureBox
        Me.HelpText2 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Label
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'HelpText1
        '
        Me.HelpText1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.HelpText1, "HelpText1")
        Me.HelpText1.ForeColor = System.Drawing.Color.White
        Me.HelpText1.Name = "HelpText1"
        '
        'SubStatsPic
        '
        Me.SubStatsPic.BackColor = System.Drawing.Color.Transparent
        Me.SubStatsPic.BackgroundImage = Global.GalveTro.My.Resources.Resources.alert38
        resources.ApplyResources(Me.SubStatsPic, "SubStatsPic")
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.TabStop = False
        '
        'HelpText2
        '
        Me.HelpText2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.HelpText2, "HelpText2")
        Me.HelpText2.ForeColor = System.Drawing.Color.White
        Me.HelpText2.Name = "HelpText2"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Name = "Label2"
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.OK, "OK")
        Me.OK.ForeColor = System.Drawing.Color.Black
        Me.OK.Name = "OK"
        '
        'HelpForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.GalveTro.My.Resources.Resources.PopUpSmall1B
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.HelpText2)
        Me.Controls.Add(Me.HelpText1)
        Me.Controls.Add(Me.SubStatsPic)
        Me.Controls.Add(Me.MinimizeButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "HelpForm"
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents HelpText1 As System.Windows.Forms.Label
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents HelpText2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Label
End Class
