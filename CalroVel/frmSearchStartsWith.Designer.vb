<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchStartsWith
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
       Me.L_StartsWith = New System.Windows.Forms.Label
       Me.TB_StartsWith = New Pronto.Controls.TextBox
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
       'L_StartsWith
       '
       Me.L_StartsWith.Location = New System.Drawing.Point(3, 30)
       Me.L_StartsWith.Name = "L_StartsWith"
       Me.L_StartsWith.Size = New System.Drawing.Size(120, 19)
       Me.L_StartsWith.Text = "goto display master mask string starts with"
       '
       'TB_StartsWith
       '
       Me.TB_StartsWith.Location = New System.Drawing.Point(125, 30)
       Me.TB_StartsWith.Name = "TB_StartsWith"
       Me.TB_StartsWith.Size = New System.Drawing.Size(120, 23)
       Me.TB_StartsWith.TabIndex = 1
       '
       'BT_OK
       '
       Me.BT_OK.Location = New System.Drawing.Point(13, 60)
       Me.BT_OK.Name = "BT_OK"
       Me.BT_OK.Size = New System.Drawing.Size(100, 20)
       Me.BT_OK.TabIndex = 2
       Me.BT_OK.Text = "OK"
       '
       'BT_Cancel
       '
       Me.BT_Cancel.Location = New System.Drawing.Point(135, 60)
       Me.BT_Cancel.Name = "BT_Cancel"
       Me.BT_Cancel.Size = New System.Drawing.Size(100, 20)
       Me.BT_Cancel.TabIndex = 3
       Me.BT_Cancel.Text = "Cancel"
       '
       'frmSearchStartsWith
       '
       Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
       Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
       Me.AutoScroll = True
       Me.ClientSize = New System.Drawing.Size(638, 455)
       Me.Controls.Add(Me.BT_Cancel)
       Me.Controls.Add(Me.BT_OK)
       Me.Controls.Add(Me.TB_StartsWith)
       Me.Controls.Add(Me.L_StartsWith)
       Me.Menu = Me.mainMenu1
       Me.Name = "frmSearchStartsWith"
       Me.Text = "frmSearchStartsWith"
       Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
       Me.ResumeLayout(False)

   End Sub
   Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
   Friend WithEvents L_StartsWith As System.Windows.Forms.Label
   Friend WithEvents TB_StartsWith As Pronto.Controls.TextBox
   Friend WithEvents BT_OK As System.Windows.Forms.Button
   Friend WithEvents BT_Cancel As System.Windows.Forms.Button
   Private mainMenu1 As System.Windows.Forms.MainMenu
End Class
