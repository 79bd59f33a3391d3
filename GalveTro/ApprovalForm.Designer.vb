<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ApprovalForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ApprovalForm))
        Me.ApprovalGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.AddItems = New System.Windows.Forms.Timer(Me.components)
        Me.MinimizeButton = New System.Windows.Forms.PictureBox
        Me.PopText = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ParentDied = New System.Windows.Forms.Timer(Me.components)
        CType(Me.ApprovalGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ApprovalGrid
        '
        Me.ApprovalGrid.BackColor = System.Drawing.Color.Gray
        Me.ApprovalGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.ApprovalGrid, "ApprovalGrid")
        Me.ApprovalGrid.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.ApprovalGrid.ExtendLastCol = True
        Me.ApprovalGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.ApprovalGrid.ForeColor = System.Drawing.Color.Black
        Me.ApprovalGrid.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.ApprovalGrid.Name = "ApprovalGrid"
        Me.ApprovalGrid.Rows.Count = 1
        Me.ApprovalGrid.Rows.DefaultSize = 17
        Me.ApprovalGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ApprovalGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.ApprovalGrid.StyleInfo = resources.GetString("ApprovalGrid.StyleInfo")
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
        'PopText
        '
        Me.PopText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PopText, "PopText")
        Me.PopText.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.PopText.Name = "PopText"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Name = "Label1"
        '
        'ParentDied
        '
        Me.ParentDied.Interval = 4000
        '
        'ApprovalForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.pop_up11
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PopText)
        Me.Controls.Add(Me.MinimizeButton)
        Me.Controls.Add(Me.ApprovalGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ApprovalForm"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.ApprovalGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinimizeButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ApprovalGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents AddItems As System.Windows.Forms.Timer
    Friend WithEvents MinimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents PopText As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ParentDied As System.Windows.Forms.Timer
End Class
