<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFieldName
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
        Me.L_FieldNameLong = New System.Windows.Forms.Label
        Me.TB_FieldNameLong = New Pronto.Controls.TextBox
        Me.L_FieldNameShort = New System.Windows.Forms.Label
        Me.TB_FieldNameShort = New Pronto.Controls.TextBox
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
        'L_FieldNameLong
        '
        Me.L_FieldNameLong.Location = New System.Drawing.Point(3, 30)
        Me.L_FieldNameLong.Name = "L_FieldNameLong"
        Me.L_FieldNameLong.Size = New System.Drawing.Size(100, 20)
        Me.L_FieldNameLong.Text = "field name long"
        '
        'TB_FieldNameLong
        '
        Me.TB_FieldNameLong.Location = New System.Drawing.Point(105, 30)
        Me.TB_FieldNameLong.Name = "TB_FieldNameLong"
        Me.TB_FieldNameLong.Size = New System.Drawing.Size(150, 23)
        Me.TB_FieldNameLong.TabIndex = 1
        '
        'L_FieldNameShort
        '
        Me.L_FieldNameShort.Location = New System.Drawing.Point(3, 60)
        Me.L_FieldNameShort.Name = "L_FieldNameShort"
        Me.L_FieldNameShort.Size = New System.Drawing.Size(100, 20)
        Me.L_FieldNameShort.Text = "field name short"
        '
        'TB_FieldNameShort
        '
        Me.TB_FieldNameShort.Location = New System.Drawing.Point(105, 60)
        Me.TB_FieldNameShort.Name = "TB_FieldNameShort"
        Me.TB_FieldNameShort.Size = New System.Drawing.Size(150, 23)
        Me.TB_FieldNameShort.TabIndex = 3
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(3, 90)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(100, 20)
        Me.BT_OK.TabIndex = 4
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(150, 90)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(100, 20)
        Me.BT_Cancel.TabIndex = 5
        Me.BT_Cancel.Text = "Cancel"
        '
        'frmSelectFieldName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.TB_FieldNameShort)
        Me.Controls.Add(Me.L_FieldNameShort)
        Me.Controls.Add(Me.TB_FieldNameLong)
        Me.Controls.Add(Me.L_FieldNameLong)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmSelectFieldName"
        Me.Text = "frmSelectFieldName"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents L_FieldNameLong As System.Windows.Forms.Label
    Friend WithEvents TB_FieldNameLong As Pronto.Controls.TextBox
    Friend WithEvents L_FieldNameShort As System.Windows.Forms.Label
    Friend WithEvents TB_FieldNameShort As Pronto.Controls.TextBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
