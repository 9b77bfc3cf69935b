<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_ImportTyp = New System.Windows.Forms.Label
        Me.LB_ImportTyp = New System.Windows.Forms.ListBox
        Me.L_Path = New System.Windows.Forms.Label
        Me.TB_Path = New Pronto.Controls.TextBox
        Me.CB_Replace = New System.Windows.Forms.CheckBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.BT_Browse = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'L_ImportTyp
        '
        Me.L_ImportTyp.Location = New System.Drawing.Point(15, 10)
        Me.L_ImportTyp.Name = "L_ImportTyp"
        Me.L_ImportTyp.Size = New System.Drawing.Size(300, 23)
        Me.L_ImportTyp.Text = "import"
        '
        'LB_ImportTyp
        '
        Me.LB_ImportTyp.Location = New System.Drawing.Point(15, 35)
        Me.LB_ImportTyp.Name = "LB_ImportTyp"
        Me.LB_ImportTyp.Size = New System.Drawing.Size(300, 60)
        Me.LB_ImportTyp.TabIndex = 1
        '
        'L_Path
        '
        Me.L_Path.Location = New System.Drawing.Point(15, 105)
        Me.L_Path.Name = "L_Path"
        Me.L_Path.Size = New System.Drawing.Size(300, 23)
        Me.L_Path.Text = "file or folder"
        '
        'TB_Path
        '
        Me.TB_Path.Location = New System.Drawing.Point(15, 130)
        Me.TB_Path.Name = "TB_Path"
        Me.TB_Path.Size = New System.Drawing.Size(300, 23)
        Me.TB_Path.TabIndex = 2
        '
        'CB_Replace
        '
        Me.CB_Replace.Location = New System.Drawing.Point(15, 160)
        Me.CB_Replace.Name = "CB_Replace"
        Me.CB_Replace.Size = New System.Drawing.Size(300, 23)
        Me.CB_Replace.TabIndex = 3
        Me.CB_Replace.Text = "replace the contacts in the database"
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(15, 195)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(80, 23)
        Me.BT_OK.TabIndex = 4
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(105, 195)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(80, 23)
        Me.BT_Cancel.TabIndex = 5
        Me.BT_Cancel.Text = "Cancel"
        '
        'BT_Browse
        '
        Me.BT_Browse.Location = New System.Drawing.Point(195, 195)
        Me.BT_Browse.Name = "BT_Browse"
        Me.BT_Browse.Size = New System.Drawing.Size(120, 23)
        Me.BT_Browse.TabIndex = 6
        Me.BT_Browse.Text = "browse..."
        '
        'frmImport
        '
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Browse)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.CB_Replace)
        Me.Controls.Add(Me.TB_Path)
        Me.Controls.Add(Me.L_Path)
        Me.Controls.Add(Me.LB_ImportTyp)
        Me.Controls.Add(Me.L_ImportTyp)
        Me.Name = "frmImport"
        Me.Text = "import"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_ImportTyp As System.Windows.Forms.Label
    Friend WithEvents LB_ImportTyp As System.Windows.Forms.ListBox
    Friend WithEvents L_Path As System.Windows.Forms.Label
    Friend WithEvents TB_Path As Pronto.Controls.TextBox
    Friend WithEvents CB_Replace As System.Windows.Forms.CheckBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
    Friend WithEvents BT_Browse As System.Windows.Forms.Button
End Class
