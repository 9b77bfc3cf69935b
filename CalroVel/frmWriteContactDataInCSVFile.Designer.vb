<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmWriteContactDataInCSVFile
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Private mainMenu1 As System.Windows.Forms.MainMenu
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.L_ContactSelection = New System.Windows.Forms.Label()
        Me.LB_ContactSelection = New System.Windows.Forms.ListBox()
        Me.L_ContactDataFields = New System.Windows.Forms.Label()
        Me.LB_ContactDataFields = New System.Windows.Forms.ListBox()
        Me.L_Name = New System.Windows.Forms.Label()
        Me.TB_Name = New Pronto.Controls.TextBox()
        Me.BT_Browse = New System.Windows.Forms.Button()
        Me.BT_OK = New System.Windows.Forms.Button()
        Me.BT_Cancel = New System.Windows.Forms.Button()
        Me.L_Path = New System.Windows.Forms.Label()
        Me.TB_Path = New Pronto.Controls.TextBox()
        Me.SuspendLayout()
        '
        'L_ContactSelection
        '
        Me.L_ContactSelection.Location = New System.Drawing.Point(3, 30)
        Me.L_ContactSelection.Name = "L_ContactSelection"
        Me.L_ContactSelection.Size = New System.Drawing.Size(100, 18)
        Me.L_ContactSelection.Text = "contact selection"
        '
        'LB_ContactSelection
        '
        Me.LB_ContactSelection.Location = New System.Drawing.Point(130, 30)
        Me.LB_ContactSelection.Name = "LB_ContactSelection"
        Me.LB_ContactSelection.Size = New System.Drawing.Size(150, 18)
        Me.LB_ContactSelection.TabIndex = 1
        '
        'L_ContactDataFields
        '
        Me.L_ContactDataFields.Location = New System.Drawing.Point(3, 50)
        Me.L_ContactDataFields.Name = "L_ContactDataFields"
        Me.L_ContactDataFields.Size = New System.Drawing.Size(100, 18)
        Me.L_ContactDataFields.Text = "contact data fields"
        '
        'LB_ContactDataFields
        '
        Me.LB_ContactDataFields.Location = New System.Drawing.Point(130, 50)
        Me.LB_ContactDataFields.Name = "LB_ContactDataFields"
        Me.LB_ContactDataFields.Size = New System.Drawing.Size(150, 18)
        Me.LB_ContactDataFields.TabIndex = 3
        '
        'L_Name
        '
        Me.L_Name.Location = New System.Drawing.Point(3, 70)
        Me.L_Name.Name = "L_Name"
        Me.L_Name.Size = New System.Drawing.Size(100, 18)
        Me.L_Name.Text = "file name"
        '
        'TB_Name
        '
        Me.TB_Name.Location = New System.Drawing.Point(130, 70)
        Me.TB_Name.Name = "TB_Name"
        Me.TB_Name.Size = New System.Drawing.Size(150, 23)
        Me.TB_Name.TabIndex = 5
        '
        'BT_Browse
        '
        Me.BT_Browse.Location = New System.Drawing.Point(3, 120)
        Me.BT_Browse.Name = "BT_Browse"
        Me.BT_Browse.Size = New System.Drawing.Size(200, 20)
        Me.BT_Browse.TabIndex = 6
        Me.BT_Browse.Text = "Browse ..."
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(3, 145)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(100, 20)
        Me.BT_OK.TabIndex = 7
        Me.BT_OK.Text = "&OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(150, 145)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(100, 20)
        Me.BT_Cancel.TabIndex = 8
        Me.BT_Cancel.Text = "&Cancel"
        '
        'L_Path
        '
        Me.L_Path.Location = New System.Drawing.Point(3, 95)
        Me.L_Path.Name = "L_Path"
        Me.L_Path.Size = New System.Drawing.Size(100, 18)
        Me.L_Path.Text = "path"
        '
        'TB_Path
        '
        Me.TB_Path.Location = New System.Drawing.Point(130, 95)
        Me.TB_Path.Name = "TB_Path"
        Me.TB_Path.ReadOnly = True
        Me.TB_Path.Size = New System.Drawing.Size(150, 23)
        Me.TB_Path.TabIndex = 13
        '
        'frmWriteContactDataInCSVFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.TB_Path)
        Me.Controls.Add(Me.L_Path)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.BT_Browse)
        Me.Controls.Add(Me.TB_Name)
        Me.Controls.Add(Me.L_Name)
        Me.Controls.Add(Me.LB_ContactDataFields)
        Me.Controls.Add(Me.L_ContactDataFields)
        Me.Controls.Add(Me.LB_ContactSelection)
        Me.Controls.Add(Me.L_ContactSelection)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmWriteContactDataInCSVFile"
        Me.Text = "frmWriteContactDataInCSVFile"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_ContactSelection As System.Windows.Forms.Label
    Friend WithEvents LB_ContactSelection As System.Windows.Forms.ListBox
    Friend WithEvents L_ContactDataFields As System.Windows.Forms.Label
    Friend WithEvents LB_ContactDataFields As System.Windows.Forms.ListBox
    Friend WithEvents L_Name As System.Windows.Forms.Label
    Friend WithEvents TB_Name As Pronto.Controls.TextBox
    Friend WithEvents BT_Browse As System.Windows.Forms.Button
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
    Friend WithEvents L_Path As System.Windows.Forms.Label
    Friend WithEvents TB_Path As Pronto.Controls.TextBox
#End Region
End Class
