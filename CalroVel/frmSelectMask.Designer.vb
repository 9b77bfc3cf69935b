<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectMask
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_DisplayMasterMask = New System.Windows.Forms.Label
        Me.CB_DisplayMasterMask = New System.Windows.Forms.ComboBox
        Me.L_DisplayDetailMask = New System.Windows.Forms.Label
        Me.CB_DisplayDetailMask = New System.Windows.Forms.ComboBox
        Me.L_EditMask = New System.Windows.Forms.Label
        Me.CB_EditMask = New System.Windows.Forms.ComboBox
        Me.L_Parting = New System.Windows.Forms.Label
        Me.CB_Parting = New System.Windows.Forms.ComboBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'L_DisplayMasterMask
        '
        Me.L_DisplayMasterMask.Location = New System.Drawing.Point(15, 10)
        Me.L_DisplayMasterMask.Name = "L_DisplayMasterMask"
        Me.L_DisplayMasterMask.Size = New System.Drawing.Size(300, 20)
        Me.L_DisplayMasterMask.Text = "display master mask"
        '
        'CB_DisplayMasterMask
        '
        Me.CB_DisplayMasterMask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_DisplayMasterMask.Location = New System.Drawing.Point(15, 30)
        Me.CB_DisplayMasterMask.Name = "CB_DisplayMasterMask"
        Me.CB_DisplayMasterMask.Size = New System.Drawing.Size(300, 20)
        Me.CB_DisplayMasterMask.TabIndex = 1
        '
        'L_DisplayDetailMask
        '
        Me.L_DisplayDetailMask.Location = New System.Drawing.Point(15, 60)
        Me.L_DisplayDetailMask.Name = "L_DisplayDetailMask"
        Me.L_DisplayDetailMask.Size = New System.Drawing.Size(300, 20)
        Me.L_DisplayDetailMask.Text = "display detail mask"
        '
        'CB_DisplayDetailMask
        '
        Me.CB_DisplayDetailMask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_DisplayDetailMask.Location = New System.Drawing.Point(15, 80)
        Me.CB_DisplayDetailMask.Name = "CB_DisplayDetailMask"
        Me.CB_DisplayDetailMask.Size = New System.Drawing.Size(300, 20)
        Me.CB_DisplayDetailMask.TabIndex = 2
        '
        'L_EditMask
        '
        Me.L_EditMask.Location = New System.Drawing.Point(15, 110)
        Me.L_EditMask.Name = "L_EditMask"
        Me.L_EditMask.Size = New System.Drawing.Size(300, 20)
        Me.L_EditMask.Text = "edit mask"
        '
        'CB_EditMask
        '
        Me.CB_EditMask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_EditMask.Location = New System.Drawing.Point(15, 130)
        Me.CB_EditMask.Name = "CB_EditMask"
        Me.CB_EditMask.Size = New System.Drawing.Size(300, 20)
        Me.CB_EditMask.TabIndex = 3
        '
        'L_Parting
        '
        Me.L_Parting.Location = New System.Drawing.Point(15, 160)
        Me.L_Parting.Name = "L_Parting"
        Me.L_Parting.Size = New System.Drawing.Size(300, 20)
        Me.L_Parting.Text = "parting"
        '
        'CB_Parting
        '
        Me.CB_Parting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Parting.Location = New System.Drawing.Point(15, 180)
        Me.CB_Parting.Name = "CB_Parting"
        Me.CB_Parting.Size = New System.Drawing.Size(300, 20)
        Me.CB_Parting.TabIndex = 4
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(15, 215)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(80, 23)
        Me.BT_OK.TabIndex = 5
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(105, 215)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(80, 23)
        Me.BT_Cancel.TabIndex = 6
        Me.BT_Cancel.Text = "Cancel"
        '
        'frmSelectMask
        '
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.CB_Parting)
        Me.Controls.Add(Me.L_Parting)
        Me.Controls.Add(Me.CB_EditMask)
        Me.Controls.Add(Me.L_EditMask)
        Me.Controls.Add(Me.CB_DisplayDetailMask)
        Me.Controls.Add(Me.L_DisplayDetailMask)
        Me.Controls.Add(Me.CB_DisplayMasterMask)
        Me.Controls.Add(Me.L_DisplayMasterMask)
        Me.Name = "frmSelectMask"
        Me.Text = "mask profile selection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_DisplayMasterMask As System.Windows.Forms.Label
    Friend WithEvents CB_DisplayMasterMask As System.Windows.Forms.ComboBox
    Friend WithEvents L_DisplayDetailMask As System.Windows.Forms.Label
    Friend WithEvents CB_DisplayDetailMask As System.Windows.Forms.ComboBox
    Friend WithEvents L_EditMask As System.Windows.Forms.Label
    Friend WithEvents CB_EditMask As System.Windows.Forms.ComboBox
    Friend WithEvents L_Parting As System.Windows.Forms.Label
    Friend WithEvents CB_Parting As System.Windows.Forms.ComboBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
