' Shows a small modeless dialog that lets the user edit a single name and reports the outcome
' through the Done event rather than a return value. The constructor runs the designer setup and
' then MyNew, which creates a FormReader that localizes the controls from CONTACT.XML and binds
' the OK and Cancel buttons. StartEditName fills the caption, label and text, then shows the form
' and focuses the text box, whose GotFocus handler selects all of its text. Both buttons route
' through DoCommand, which raises Done and then hides the form so that the same instance can be
' reused.
Partial Public Class frmSetTypeName

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MyNew()

    End Sub

    Private WithEvents FormReader As Pronto.FormReader
    Public Event Done(ByVal result As System.Windows.Forms.DialogResult, ByVal EN As String)
    Private Sub MyNew()
        Me.FormReader = New Pronto.FormReader(Me, False)
        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
            .SetDefaultButton(btnOK)
            .SetCancelButton(btnCancel)
        End With
        Me.FormReader.LocalisationData(txtName) = Nothing 'it's unclear, butLS makes this control read the characters
    End Sub
    Public Sub StartEditName(ByVal Cap As String, ByVal LBL As String, ByVal EN As String)
        Me.Text = Cap
        lblTypeName.Text = LBL
        txtName.Text = EN
        ' Show is modeless, so this method returns at once and callers must wait for Done to get
        ' the edited name.
        Me.Show()
        Me.BringToFront()
        Me.Focus()
        txtName.Focus()
    End Sub

    Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.GotFocus
        txtName.SelectAll()
    End Sub

    ''' <summary>
    ''' Cancel always passes an empty name.
    ''' </summary>
    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "btnOK"
                ' Done is raised before Hide, so handlers run while the form is still visible.
                RaiseEvent Done(DialogResult.OK, txtName.Text)
                Me.Hide()
            Case "btnCancel"
                RaiseEvent Done(DialogResult.Cancel, "")
                Me.Hide()
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DoCommand("btnCancel")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        DoCommand("btnOK")
    End Sub
End Class
