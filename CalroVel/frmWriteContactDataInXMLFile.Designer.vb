Option Strict On
Option Explicit On 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWriteContactDataInXMLFile
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.BT_Browse = New System.Windows.Forms.Button()
        Me.BT_OK = New System.Windows.Forms.Button()
        Me.BT_Cancel = New System.Windows.Forms.Button()
        Me.TB_Name = New Pronto.Controls.TextBox()
        Me.L_Name = New System.Windows.Forms.Label()
        Me.TB_Path = New Pronto.Controls.TextBox()
        Me.L_Path = New System.Windows.Forms.Label()
        Me.L_FileTyp = New System.Windows.Forms.Label()
        Me.LB_FileTyp = New System.Windows.Forms.ListBox()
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
        'BT_Browse
        '
        Me.BT_Browse.Location = New System.Drawing.Point(3, 115)
        Me.BT_Browse.Name = "BT_Browse"
        Me.BT_Browse.Size = New System.Drawing.Size(200, 20)
        Me.BT_Browse.TabIndex = 0
        Me.BT_Browse.Text = "Browse ..."
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(12, 140)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(90, 20)
        Me.BT_OK.TabIndex = 1
        Me.BT_OK.Text = "OK"
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Location = New System.Drawing.Point(160, 140)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(90, 20)
        Me.BT_Cancel.TabIndex = 2
        Me.BT_Cancel.Text = "Cancel"
        '
        'TB_Name
        '
        Me.TB_Name.Location = New System.Drawing.Point(130, 65)
        Me.TB_Name.Name = "TB_Name"
        Me.TB_Name.Size = New System.Drawing.Size(150, 23)
        Me.TB_Name.TabIndex = 3
        '
        'L_Name
        '
        Me.L_Name.Location = New System.Drawing.Point(3, 65)
        Me.L_Name.Name = "L_Name"
        Me.L_Name.Size = New System.Drawing.Size(100, 18)
        Me.L_Name.Text = "file name"
        '
        'TB_Path
        '
        Me.TB_Path.Location = New System.Drawing.Point(130, 90)
        Me.TB_Path.Name = "TB_Path"
        Me.TB_Path.Size = New System.Drawing.Size(150, 23)
        Me.TB_Path.TabIndex = 5
        '
        'L_Path
        '
        Me.L_Path.Location = New System.Drawing.Point(3, 90)
        Me.L_Path.Name = "L_Path"
        Me.L_Path.Size = New System.Drawing.Size(100, 18)
        Me.L_Path.Text = "path"
        '
        'L_FileTyp
        '
        Me.L_FileTyp.Location = New System.Drawing.Point(3, 40)
        Me.L_FileTyp.Name = "L_FileTyp"
        Me.L_FileTyp.Size = New System.Drawing.Size(100, 18)
        Me.L_FileTyp.Text = "file typ"
        '
        'LB_FileTyp
        '
        Me.LB_FileTyp.Location = New System.Drawing.Point(130, 40)
        Me.LB_FileTyp.Name = "LB_FileTyp"
        Me.LB_FileTyp.Size = New System.Drawing.Size(150, 18)
        Me.LB_FileTyp.TabIndex = 8
        '
        'frmWriteContactDataInXMLFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.LB_FileTyp)
        Me.Controls.Add(Me.L_FileTyp)
        Me.Controls.Add(Me.L_Path)
        Me.Controls.Add(Me.TB_Path)
        Me.Controls.Add(Me.L_Name)
        Me.Controls.Add(Me.TB_Name)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.BT_Browse)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmWriteContactDataInXMLFile"
        Me.Text = "frmWriteContactDataInXMLFile"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents BT_Browse As System.Windows.Forms.Button
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
    Friend WithEvents TB_Name As Pronto.Controls.TextBox
    Friend WithEvents L_Name As System.Windows.Forms.Label
    Friend WithEvents TB_Path As Pronto.Controls.TextBox
    Friend WithEvents L_Path As System.Windows.Forms.Label
    Friend WithEvents L_FileTyp As System.Windows.Forms.Label
    Friend WithEvents LB_FileTyp As System.Windows.Forms.ListBox
End Class
