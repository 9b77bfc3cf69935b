<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPhoneNumber
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_PhoneNumbers = New System.Windows.Forms.Label
        Me.LB_PhoneNumbers = New System.Windows.Forms.ListBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'L_PhoneNumbers
        '
        Me.L_PhoneNumbers.Location = New System.Drawing.Point(15, 30)
        Me.L_PhoneNumbers.Name = "L_PhoneNumbers"
        Me.L_PhoneNumbers.Size = New System.Drawing.Size(200, 20)
        Me.L_PhoneNumbers.Text = "phone numbers"
        '
        'LB_PhoneNumbers
        '
        Me.LB_PhoneNumbers.Location = New System.Drawing.Point(15, 60)
        Me.LB_PhoneNumbers.Name = "LB_PhoneNumbers"
        Me.LB_PhoneNumbers.Size = New System.Drawing.Size(300, 80)
        Me.LB_PhoneNumbers.TabIndex = 1
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(15, 150)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(80, 20)
        Me.BT_OK.TabIndex = 2
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(135, 150)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(80, 20)
        Me.BT_Cancel.TabIndex = 3
        Me.BT_Cancel.Text = "Cancel"
        '
        'frmSelectPhoneNumber
        '
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.LB_PhoneNumbers)
        Me.Controls.Add(Me.L_PhoneNumbers)
        Me.Name = "frmSelectPhoneNumber"
        Me.Text = "select phone number"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_PhoneNumbers As System.Windows.Forms.Label
    Friend WithEvents LB_PhoneNumbers As System.Windows.Forms.ListBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
