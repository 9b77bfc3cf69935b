<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessageBox
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    MyBase.Dispose(disposing)
  End Sub

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.btnOK = New System.Windows.Forms.Button
    Me.txtName = New Pronto.Controls.TextBox
    Me.SuspendLayout()
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(14, 37)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(72, 20)
    Me.btnOK.TabIndex = 0
    Me.btnOK.Text = "OK"
    '
    'txtName
    '
    Me.txtName.Location = New System.Drawing.Point(10, 6)
    Me.txtName.Name = "txtName"
    Me.txtName.Size = New System.Drawing.Size(249, 23)
    Me.txtName.TabIndex = 1
    '
    'frmMessageBox
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(638, 455)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.txtName)
    Me.Name = "frmMessageBox"
    Me.Text = "Messagebox"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents txtName As Pronto.Controls.TextBox
End Class
