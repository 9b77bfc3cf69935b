Option Strict Off
Option Explicit On
Partial Class frmSearch
#Region "Windows Form Designer generated code "
	Inherits System.Windows.Forms.Form
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		MyBase.Dispose(Disposing)
	End Sub
	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents ButtonCancel As System.Windows.Forms.Button
	Friend WithEvents ButtonOK As System.Windows.Forms.Button
	Friend WithEvents LabelSearch As System.Windows.Forms.Label
	Friend WithEvents SearchText As Pronto.Controls.TextBox
	Friend WithEvents CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    Friend WithEvents ListDirection As System.Windows.Forms.ListBox
	Private Sub InitializeComponent()
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.SearchText = New Pronto.Controls.TextBox
        Me.LabelSearch = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.ListDirection = New System.Windows.Forms.ListBox
        Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(75, 130)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(72, 20)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(0, 130)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(72, 20)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "ok"
        '
        'SearchText
        '
        Me.SearchText.Location = New System.Drawing.Point(100, 35)
        Me.SearchText.Name = "SearchText"
        Me.SearchText.Size = New System.Drawing.Size(168, 23)
        Me.SearchText.TabIndex = 3
        Me.SearchText.Text = "SearchText"
        '
        'LabelSearch
        '
        Me.LabelSearch.Location = New System.Drawing.Point(5, 35)
        Me.LabelSearch.Name = "LabelSearch"
        Me.LabelSearch.Size = New System.Drawing.Size(88, 16)
        Me.LabelSearch.Text = "find what:"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Menu"
        '
        'ListDirection
        '
        Me.ListDirection.Location = New System.Drawing.Point(5, 64)
        Me.ListDirection.Name = "ListDirection"
        Me.ListDirection.Size = New System.Drawing.Size(205, 34)
        Me.ListDirection.TabIndex = 0
        '
        'CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask
        '
        Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Location = New System.Drawing.Point(0, 105)
        Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Name = "CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask"
        Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Size = New System.Drawing.Size(260, 19)
        Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.TabIndex = 5
        Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Text = "search in display detail mask too if different from display master mask "
        '
        'frmSearch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask)
        Me.Controls.Add(Me.ListDirection)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.SearchText)
        Me.Controls.Add(Me.LabelSearch)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSearch"
        Me.Text = "Search"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
