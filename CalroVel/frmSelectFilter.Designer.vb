<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFilter
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_Rules = New System.Windows.Forms.Label
        Me.LB_Rules = New System.Windows.Forms.ListBox
        Me.L_FilterValue = New System.Windows.Forms.Label
        Me.TB_FilterValue = New Pronto.Controls.TextBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.BT_EditRule = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'L_Rules
        '
        Me.L_Rules.Location = New System.Drawing.Point(15, 10)
        Me.L_Rules.Name = "L_Rules"
        Me.L_Rules.Size = New System.Drawing.Size(200, 20)
        Me.L_Rules.Text = "filter"
        '
        'LB_Rules
        '
        Me.LB_Rules.Location = New System.Drawing.Point(15, 35)
        Me.LB_Rules.Name = "LB_Rules"
        Me.LB_Rules.Size = New System.Drawing.Size(300, 80)
        Me.LB_Rules.TabIndex = 1
        '
        'L_FilterValue
        '
        Me.L_FilterValue.Location = New System.Drawing.Point(15, 125)
        Me.L_FilterValue.Name = "L_FilterValue"
        Me.L_FilterValue.Size = New System.Drawing.Size(200, 20)
        Me.L_FilterValue.Text = "filter value"
        '
        'TB_FilterValue
        '
        Me.TB_FilterValue.Location = New System.Drawing.Point(15, 150)
        Me.TB_FilterValue.Name = "TB_FilterValue"
        Me.TB_FilterValue.Size = New System.Drawing.Size(300, 23)
        Me.TB_FilterValue.TabIndex = 2
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(15, 185)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(80, 23)
        Me.BT_OK.TabIndex = 3
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(105, 185)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(80, 23)
        Me.BT_Cancel.TabIndex = 4
        Me.BT_Cancel.Text = "Cancel"
        '
        'BT_EditRule
        '
        Me.BT_EditRule.Location = New System.Drawing.Point(195, 185)
        Me.BT_EditRule.Name = "BT_EditRule"
        Me.BT_EditRule.Size = New System.Drawing.Size(120, 23)
        Me.BT_EditRule.TabIndex = 5
        Me.BT_EditRule.Text = "edit rule..."
        '
        'frmSelectFilter
        '
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_EditRule)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.TB_FilterValue)
        Me.Controls.Add(Me.L_FilterValue)
        Me.Controls.Add(Me.LB_Rules)
        Me.Controls.Add(Me.L_Rules)
        Me.Name = "frmSelectFilter"
        Me.Text = "filter"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_Rules As System.Windows.Forms.Label
    Friend WithEvents LB_Rules As System.Windows.Forms.ListBox
    Friend WithEvents L_FilterValue As System.Windows.Forms.Label
    Friend WithEvents TB_FilterValue As Pronto.Controls.TextBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
    Friend WithEvents BT_EditRule As System.Windows.Forms.Button
End Class
