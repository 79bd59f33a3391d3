Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NowProtected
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NowProtected))
        Me.SubTimeLeft = New System.Windows.Forms.Label
        Me.SubStatsPic = New System.Windows.Forms.PictureBox
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Label
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.SubStatsPic.BackgroundImage = Global.GalveTro.My.Resources.Resources.check38
        resources.ApplyResources(Me.SubStatsPic, "SubStatsPic")
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.TabStop = False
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Name = "Label1"
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.OK, "OK")
        Me.OK.ForeColor = System.Drawing.Color.Black
        Me.OK.Name = "OK"
        '
        'NowProtected
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.GalveTro.My.Resources.Resources.PopUpSmall1B
        Me.ControlBox = False
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MinimizeButton)
        Me.Controls.Add(Me.SubTimeLeft)
        Me.Controls.Add(Me.SubStatsPic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "NowProtected"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SubTimeLeft As System.Windows.Forms.Label
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Label
End Class
