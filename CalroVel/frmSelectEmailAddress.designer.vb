<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEmailAddress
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.L_EMailAdresses = New System.Windows.Forms.Label
        Me.LB_EMailAdresses = New System.Windows.Forms.ListBox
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
        'L_EMailAdresses
        '
        Me.L_EMailAdresses.Location = New System.Drawing.Point(15, 30)
        Me.L_EMailAdresses.Name = "L_EMailAdresses"
        Me.L_EMailAdresses.Size = New System.Drawing.Size(200, 20)
        Me.L_EMailAdresses.Text = "EMail addresses"
        '
        'LB_EMailAdresses
        '
        Me.LB_EMailAdresses.Location = New System.Drawing.Point(15, 60)
        Me.LB_EMailAdresses.Name = "LB_EMailAdresses"
        Me.LB_EMailAdresses.Size = New System.Drawing.Size(200, 18)
        Me.LB_EMailAdresses.TabIndex = 1
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(15, 90)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(80, 20)
        Me.BT_OK.TabIndex = 2
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(135, 90)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(80, 20)
        Me.BT_Cancel.TabIndex = 3
        Me.BT_Cancel.Text = "Cancel"
        '
        'frmSelectEmailAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.LB_EMailAdresses)
        Me.Controls.Add(Me.L_EMailAdresses)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmSelectEmailAddress"
        Me.Text = "frmSelectEmailAddress"
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents L_EMailAdresses As System.Windows.Forms.Label
    Friend WithEvents LB_EMailAdresses As System.Windows.Forms.ListBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
