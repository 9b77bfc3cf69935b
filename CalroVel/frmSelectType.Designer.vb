<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectType
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_Types = New System.Windows.Forms.Label
        Me.LB_Types = New System.Windows.Forms.ListBox
        Me.CB_BrailleFieldMode = New System.Windows.Forms.ComboBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.BT_Name = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'L_Types
        '
        Me.L_Types.Location = New System.Drawing.Point(15, 10)
        Me.L_Types.Name = "L_Types"
        Me.L_Types.Size = New System.Drawing.Size(200, 20)
        Me.L_Types.Text = "types"
        '
        'LB_Types
        '
        Me.LB_Types.Location = New System.Drawing.Point(15, 35)
        Me.LB_Types.Name = "LB_Types"
        Me.LB_Types.Size = New System.Drawing.Size(300, 110)
        Me.LB_Types.TabIndex = 1
        '
        'CB_BrailleFieldMode
        '
        Me.CB_BrailleFieldMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_BrailleFieldMode.Location = New System.Drawing.Point(15, 150)
        Me.CB_BrailleFieldMode.Name = "CB_BrailleFieldMode"
        Me.CB_BrailleFieldMode.Size = New System.Drawing.Size(300, 23)
        Me.CB_BrailleFieldMode.TabIndex = 2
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
        'BT_Name
        '
        Me.BT_Name.Location = New System.Drawing.Point(195, 185)
        Me.BT_Name.Name = "BT_Name"
        Me.BT_Name.Size = New System.Drawing.Size(120, 23)
        Me.BT_Name.TabIndex = 5
        Me.BT_Name.Text = "name current..."
        '
        'frmSelectType
        '
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Name)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.CB_BrailleFieldMode)
        Me.Controls.Add(Me.LB_Types)
        Me.Controls.Add(Me.L_Types)
        Me.Name = "frmSelectType"
        Me.Text = "select type"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_Types As System.Windows.Forms.Label
    Friend WithEvents LB_Types As System.Windows.Forms.ListBox
    Friend WithEvents CB_BrailleFieldMode As System.Windows.Forms.ComboBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
    Friend WithEvents BT_Name As System.Windows.Forms.Button
End Class
