<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_ExportTyp = New System.Windows.Forms.Label
        Me.LB_ExportTyp = New System.Windows.Forms.ListBox
        Me.L_ContactSelection = New System.Windows.Forms.Label
        Me.LB_ContactSelection = New System.Windows.Forms.ListBox
        Me.L_Path = New System.Windows.Forms.Label
        Me.TB_Path = New Pronto.Controls.TextBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.BT_Browse = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'L_ExportTyp
        '
        Me.L_ExportTyp.Location = New System.Drawing.Point(15, 10)
        Me.L_ExportTyp.Name = "L_ExportTyp"
        Me.L_ExportTyp.Size = New System.Drawing.Size(300, 23)
        Me.L_ExportTyp.Text = "export"
        '
        'LB_ExportTyp
        '
        Me.LB_ExportTyp.Location = New System.Drawing.Point(15, 35)
        Me.LB_ExportTyp.Name = "LB_ExportTyp"
        Me.LB_ExportTyp.Size = New System.Drawing.Size(300, 60)
        Me.LB_ExportTyp.TabIndex = 1
        '
        'L_ContactSelection
        '
        Me.L_ContactSelection.Location = New System.Drawing.Point(15, 105)
        Me.L_ContactSelection.Name = "L_ContactSelection"
        Me.L_ContactSelection.Size = New System.Drawing.Size(300, 23)
        Me.L_ContactSelection.Text = "contacts"
        '
        'LB_ContactSelection
        '
        Me.LB_ContactSelection.Location = New System.Drawing.Point(15, 130)
        Me.LB_ContactSelection.Name = "LB_ContactSelection"
        Me.LB_ContactSelection.Size = New System.Drawing.Size(300, 60)
        Me.LB_ContactSelection.TabIndex = 2
        '
        'L_Path
        '
        Me.L_Path.Location = New System.Drawing.Point(15, 200)
        Me.L_Path.Name = "L_Path"
        Me.L_Path.Size = New System.Drawing.Size(300, 23)
        Me.L_Path.Text = "file or folder"
        '
        'TB_Path
        '
        Me.TB_Path.Location = New System.Drawing.Point(15, 225)
        Me.TB_Path.Name = "TB_Path"
        Me.TB_Path.Size = New System.Drawing.Size(300, 23)
        Me.TB_Path.TabIndex = 3
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(15, 260)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(80, 23)
        Me.BT_OK.TabIndex = 4
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(105, 260)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(80, 23)
        Me.BT_Cancel.TabIndex = 5
        Me.BT_Cancel.Text = "Cancel"
        '
        'BT_Browse
        '
        Me.BT_Browse.Location = New System.Drawing.Point(195, 260)
        Me.BT_Browse.Name = "BT_Browse"
        Me.BT_Browse.Size = New System.Drawing.Size(120, 23)
        Me.BT_Browse.TabIndex = 6
        Me.BT_Browse.Text = "browse..."
        '
        'frmExport
        '
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Browse)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.TB_Path)
        Me.Controls.Add(Me.L_Path)
        Me.Controls.Add(Me.LB_ContactSelection)
        Me.Controls.Add(Me.L_ContactSelection)
        Me.Controls.Add(Me.LB_ExportTyp)
        Me.Controls.Add(Me.L_ExportTyp)
        Me.Name = "frmExport"
        Me.Text = "export"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_ExportTyp As System.Windows.Forms.Label
    Friend WithEvents LB_ExportTyp As System.Windows.Forms.ListBox
    Friend WithEvents L_ContactSelection As System.Windows.Forms.Label
    Friend WithEvents LB_ContactSelection As System.Windows.Forms.ListBox
    Friend WithEvents L_Path As System.Windows.Forms.Label
    Friend WithEvents TB_Path As Pronto.Controls.TextBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
    Friend WithEvents BT_Browse As System.Windows.Forms.Button
End Class
