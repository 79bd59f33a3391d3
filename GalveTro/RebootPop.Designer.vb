<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RebootPop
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RebootPop))
        Me.Label1 = New System.Windows.Forms.Label
        Me.SubTimeLeft = New System.Windows.Forms.Label
        Me.SubStatsPic = New System.Windows.Forms.PictureBox
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Later = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Label
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'SubTimeLeft
        '
        Me.SubTimeLeft.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SubTimeLeft, "SubTimeLeft")
        Me.SubTimeLeft.ForeColor = System.Drawing.Color.White
        Me.SubTimeLeft.Name = "SubTimeLeft"
        '
        'SubStatsPic
        '
        Me.SubStatsPic.BackColor = System.Drawing.Color.Transparent
        Me.SubStatsPic.BackgroundImage = My.Resources.Resources.alert38
        resources.ApplyResources(Me.SubStatsPic, "SubStatsPic")
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.TabStop = False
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
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Name = "Label2"
        '
        'Later
        '
        Me.Later.BackColor = System.Drawing.Color.Transparent
        Me.Later.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Later, "Later")
        Me.Later.ForeColor = System.Drawing.Color.Black
        Me.Later.Name = "Later"
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.OK, "OK")
        Me.OK.ForeColor = System.Drawing.Color.Black
        Me.OK.Name = "OK"
        '
        'RebootPop
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.PopUpSmallBY
        Me.Controls.Add(Me.Later)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SubTimeLeft)
        Me.Controls.Add(Me.SubStatsPic)
        Me.Controls.Add(Me.MinimizeButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "RebootPop"
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SubTimeLeft As System.Windows.Forms.Label
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Later As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Label
End Class
