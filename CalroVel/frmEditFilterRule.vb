' Edits one rule's text in a reusable dialog and reports the outcome through the Done event.
' StartEditRule fills and shows the form, and both buttons route through DoCommand, which raises
' Done and then hides the form instead of closing it, so the same instance can be shown again.
Imports Pronto
Public Class frmEditFilterRule
    Private WithEvents FormReader As Pronto.FormReader
    Public Event Done(ByVal result As Windows.Forms.DialogResult, ByVal EN As String)

    Private Sub MyNew()
        FormReader = New Pronto.FormReader(Me, False)
        With FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
            .SetDefaultButton(btnOK)
            .SetCancelButton(btnCancel)

        End With
    End Sub

    Public Sub StartEditRule(ByVal Name As String, ByVal Rule As String)
        lblTypeName.Text = Name
        txtName.Text = Rule
        ' Selecting everything lets typing replace the whole rule; the GotFocus handler repeats
        ' this on each later focus.
        txtName.SelectAll()
        Show()
        BringToFront()
        Focus()
        txtName.Focus()
    End Sub
    Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.GotFocus
        txtName.SelectAll()
    End Sub
    ''' <summary>
    ''' Cmd must match a button name exactly; any other string raises nothing and leaves the form
    ''' shown.
    ''' </summary>
    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "btnOK"
                RaiseEvent Done(Windows.Forms.DialogResult.OK, txtName.Text)
                Hide()
            Case "btnCancel"
                ' Cancel always reports an empty string, so listeners should check the result
                ' before using the text.
                RaiseEvent Done(Windows.Forms.DialogResult.Cancel, "")
                Hide()
        End Select
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DoCommand("btnOK")
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DoCommand("btnCancel")
    End Sub
End Class
