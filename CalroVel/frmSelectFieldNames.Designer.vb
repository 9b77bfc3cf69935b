Partial Class frmSelectFieldNames
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MainMenu1 As MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents LBFields As System.Windows.Forms.ListBox
    Friend WithEvents lblFields As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.LBFields = New System.Windows.Forms.ListBox()
        Me.lblFields = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(72, 144)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(72, 20)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(0, 144)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(72, 20)
        Me.ButtonOk.TabIndex = 3
        Me.ButtonOk.Text = "OK"
        '
        'LBFields
        '
        Me.LBFields.Location = New System.Drawing.Point(5, 45)
        Me.LBFields.Name = "LBFields"
        Me.LBFields.Size = New System.Drawing.Size(245, 50)
        Me.LBFields.TabIndex = 1
        '
        'lblFields
        '
        Me.lblFields.Location = New System.Drawing.Point(0, 25)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(168, 14)
        Me.lblFields.Text = "fields:"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "menu"
        '
        'frmSelectFieldNames
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.lblFields)
        Me.Controls.Add(Me.LBFields)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSelectFieldNames"
        Me.Text = "SelectFields"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
End Class
