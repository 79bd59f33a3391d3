<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScanScheduler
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScanScheduler))
        Me.PopText = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TheRepeatBox = New System.Windows.Forms.ComboBox()
        Me.TheScanBox = New System.Windows.Forms.ComboBox()
        Me.MinimizeButton = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TheTimeBox = New System.Windows.Forms.ComboBox()
        Me.RemoveThreats = New System.Windows.Forms.CheckBox()
        Me.ScheduleEnabled = New System.Windows.Forms.CheckBox()
        Me.TheDateBox = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CancelNow = New System.Windows.Forms.Label()
        Me.OKSchedule = New System.Windows.Forms.Label()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PopText
        '
        Me.PopText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PopText, "PopText")
        Me.PopText.ForeColor = System.Drawing.Color.White
        Me.PopText.Name = "PopText"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'TheRepeatBox
        '
        Me.TheRepeatBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TheRepeatBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.TheRepeatBox, "TheRepeatBox")
        Me.TheRepeatBox.ForeColor = System.Drawing.Color.Black
        Me.TheRepeatBox.FormattingEnabled = True
        Me.TheRepeatBox.Name = "TheRepeatBox"
        '
        'TheScanBox
        '
        Me.TheScanBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TheScanBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.TheScanBox, "TheScanBox")
        Me.TheScanBox.ForeColor = System.Drawing.Color.Black
        Me.TheScanBox.FormattingEnabled = True
        Me.TheScanBox.Name = "TheScanBox"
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
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'TheTimeBox
        '
        Me.TheTimeBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TheTimeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.TheTimeBox, "TheTimeBox")
        Me.TheTimeBox.ForeColor = System.Drawing.Color.Black
        Me.TheTimeBox.FormattingEnabled = True
        Me.TheTimeBox.Name = "TheTimeBox"
        '
        'RemoveThreats
        '
        resources.ApplyResources(Me.RemoveThreats, "RemoveThreats")
        Me.RemoveThreats.BackColor = System.Drawing.Color.Transparent
        Me.RemoveThreats.Checked = True
        Me.RemoveThreats.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RemoveThreats.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RemoveThreats.ForeColor = System.Drawing.Color.White
        Me.RemoveThreats.Name = "RemoveThreats"
        Me.RemoveThreats.UseVisualStyleBackColor = False
        '
        'ScheduleEnabled
        '
        resources.ApplyResources(Me.ScheduleEnabled, "ScheduleEnabled")
        Me.ScheduleEnabled.BackColor = System.Drawing.Color.Transparent
        Me.ScheduleEnabled.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ScheduleEnabled.ForeColor = System.Drawing.Color.White
        Me.ScheduleEnabled.Name = "ScheduleEnabled"
        Me.ScheduleEnabled.UseVisualStyleBackColor = False
        '
        'TheDateBox
        '
        Me.TheDateBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TheDateBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.TheDateBox, "TheDateBox")
        Me.TheDateBox.ForeColor = System.Drawing.Color.Black
        Me.TheDateBox.FormattingEnabled = True
        Me.TheDateBox.Name = "TheDateBox"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Silver
        Me.Label4.Name = "Label4"
        '
        'CancelNow
        '
        Me.CancelNow.BackColor = System.Drawing.Color.Transparent
        Me.CancelNow.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CancelNow, "CancelNow")
        Me.CancelNow.ForeColor = System.Drawing.Color.Black
        Me.CancelNow.Name = "CancelNow"
        '
        'OKSchedule
        '
        Me.OKSchedule.BackColor = System.Drawing.Color.Transparent
        Me.OKSchedule.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.OKSchedule, "OKSchedule")
        Me.OKSchedule.ForeColor = System.Drawing.Color.Black
        Me.OKSchedule.Name = "OKSchedule"
        '
        'ScanScheduler
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.BackgroundImage = My.Resources.Resources.PopUpMed
        Me.Controls.Add(Me.CancelNow)
        Me.Controls.Add(Me.OKSchedule)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TheDateBox)
        Me.Controls.Add(Me.ScheduleEnabled)
        Me.Controls.Add(Me.RemoveThreats)
        Me.Controls.Add(Me.TheTimeBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MinimizeButton)
        Me.Controls.Add(Me.TheScanBox)
        Me.Controls.Add(Me.TheRepeatBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PopText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ScanScheduler"
        Me.ShowInTaskbar = False
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PopText As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TheRepeatBox As System.Windows.Forms.ComboBox
    Friend WithEvents TheScanBox As System.Windows.Forms.ComboBox
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TheTimeBox As System.Windows.Forms.ComboBox
    Friend WithEvents RemoveThreats As System.Windows.Forms.CheckBox
    Friend WithEvents ScheduleEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents TheDateBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CancelNow As System.Windows.Forms.Label
    Friend WithEvents OKSchedule As System.Windows.Forms.Label
End Class
