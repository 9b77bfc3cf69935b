<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGotoContact
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.L_GotoContactNo = New System.Windows.Forms.Label
        Me.TB_GotoContactNo = New Pronto.Controls.TextBox
        Me.L_FromContacts = New System.Windows.Forms.Label
        Me.TB_FromContacts = New Pronto.Controls.TextBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "menu"
        '
        'L_GotoContactNo
        '
        Me.L_GotoContactNo.Location = New System.Drawing.Point(3, 30)
        Me.L_GotoContactNo.Name = "L_GotoContactNo"
        Me.L_GotoContactNo.Size = New System.Drawing.Size(150, 18)
        Me.L_GotoContactNo.Text = "goto sorted contact number"
        '
        'TB_GotoContactNo
        '
        Me.TB_GotoContactNo.Location = New System.Drawing.Point(160, 30)
        Me.TB_GotoContactNo.Name = "TB_GotoContactNo"
        Me.TB_GotoContactNo.Size = New System.Drawing.Size(50, 23)
        Me.TB_GotoContactNo.TabIndex = 1
        '
        'L_FromContacts
        '
        Me.L_FromContacts.Location = New System.Drawing.Point(3, 60)
        Me.L_FromContacts.Name = "L_FromContacts"
        Me.L_FromContacts.Size = New System.Drawing.Size(150, 18)
        Me.L_FromContacts.Text = "from"
        '
        'TB_FromContacts
        '
        Me.TB_FromContacts.Location = New System.Drawing.Point(160, 60)
        Me.TB_FromContacts.Name = "TB_FromContacts"
        Me.TB_FromContacts.ReadOnly = True
        Me.TB_FromContacts.Size = New System.Drawing.Size(50, 23)
        Me.TB_FromContacts.TabIndex = 3
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(3, 90)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(70, 18)
        Me.BT_OK.TabIndex = 4
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(90, 90)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(70, 18)
        Me.BT_Cancel.TabIndex = 5
        Me.BT_Cancel.Text = "Cancel"
        '
        'frmGotoContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.TB_FromContacts)
        Me.Controls.Add(Me.L_FromContacts)
        Me.Controls.Add(Me.TB_GotoContactNo)
        Me.Controls.Add(Me.L_GotoContactNo)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmGotoContact"
        Me.Text = "frmGotoContact"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents L_GotoContactNo As System.Windows.Forms.Label
    Friend WithEvents TB_GotoContactNo As Pronto.Controls.TextBox
    Friend WithEvents L_FromContacts As System.Windows.Forms.Label
    Friend WithEvents TB_FromContacts As Pronto.Controls.TextBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
