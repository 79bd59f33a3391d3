<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfoForm))
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.Line1 = New System.Windows.Forms.Label
        Me.SubStatsPic = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Label
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MinimizeButton
        '
        Me.MinimizeButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimizeButton.BackgroundImage = Global.GalveTro.My.Resources.Resources.closenormal
        Me.MinimizeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MinimizeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinimizeButton.Location = New System.Drawing.Point(270, 5)
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.Size = New System.Drawing.Size(22, 21)
        Me.MinimizeButton.TabIndex = 176
        Me.MinimizeButton.TabStop = False
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Transparent
        Me.Line1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line1.ForeColor = System.Drawing.Color.White
        Me.Line1.Location = New System.Drawing.Point(56, 44)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(223, 102)
        Me.Line1.TabIndex = 198
        '
        'SubStatsPic
        '
        Me.SubStatsPic.BackColor = System.Drawing.Color.Transparent
        Me.SubStatsPic.BackgroundImage = Global.GalveTro.My.Resources.Resources.info38
        Me.SubStatsPic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SubStatsPic.Location = New System.Drawing.Point(14, 41)
        Me.SubStatsPic.Name = "SubStatsPic"
        Me.SubStatsPic.Size = New System.Drawing.Size(37, 38)
        Me.SubStatsPic.TabIndex = 197
        Me.SubStatsPic.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 17)
        Me.Label1.TabIndex = 199
        Me.Label1.Text = "MelleDor Security"
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Transparent
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.OK.ForeColor = System.Drawing.Color.Black
        Me.OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OK.Location = New System.Drawing.Point(182, 176)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(90, 18)
        Me.OK.TabIndex = 213
        Me.OK.Text = "OK"
        Me.OK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.GalveTro.My.Resources.Resources.PopUpSmall1B
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(299, 208)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.SubStatsPic)
        Me.Controls.Add(Me.MinimizeButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InfoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Info"
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubStatsPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents SubStatsPic As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Label
End Class
