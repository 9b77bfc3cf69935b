<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSort
    Inherits System.Windows.Forms.Form
#Region "Dialog Layout"

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.CB_SortByDisplayMasterMask = New System.Windows.Forms.CheckBox
        Me.L_SortByField = New System.Windows.Forms.Label
        Me.LB_SortByField = New System.Windows.Forms.ListBox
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
        'CB_SortByDisplayMasterMask
        '
        Me.CB_SortByDisplayMasterMask.Checked = True
        Me.CB_SortByDisplayMasterMask.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_SortByDisplayMasterMask.Location = New System.Drawing.Point(3, 30)
        Me.CB_SortByDisplayMasterMask.Name = "CB_SortByDisplayMasterMask"
        Me.CB_SortByDisplayMasterMask.Size = New System.Drawing.Size(250, 20)
        Me.CB_SortByDisplayMasterMask.TabIndex = 0
        Me.CB_SortByDisplayMasterMask.Text = "sort by display master mask"
        '
        'L_SortByField
        '
        Me.L_SortByField.Location = New System.Drawing.Point(3, 60)
        Me.L_SortByField.Name = "L_SortByField"
        Me.L_SortByField.Size = New System.Drawing.Size(50, 20)
        Me.L_SortByField.Text = "sort by field"
        '
        'LB_SortByField
        '
        Me.LB_SortByField.Location = New System.Drawing.Point(65, 60)
        Me.LB_SortByField.Name = "LB_SortByField"
        Me.LB_SortByField.Size = New System.Drawing.Size(130, 50)
        Me.LB_SortByField.TabIndex = 2
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(3, 115)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(70, 20)
        Me.BT_OK.TabIndex = 3
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(110, 115)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(70, 20)
        Me.BT_Cancel.TabIndex = 4
        Me.BT_Cancel.Text = "Cancel"
        '
        'frmSort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.LB_SortByField)
        Me.Controls.Add(Me.L_SortByField)
        Me.Controls.Add(Me.CB_SortByDisplayMasterMask)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmSort"
        Me.Text = "frmSort"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

#End Region

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents CB_SortByDisplayMasterMask As System.Windows.Forms.CheckBox
    Friend WithEvents L_SortByField As System.Windows.Forms.Label
    Friend WithEvents LB_SortByField As System.Windows.Forms.ListBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
