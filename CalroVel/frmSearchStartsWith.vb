' Prompt that collects a starts-with string and reports it through Done along with OK or Cancel.
' The form never hides or closes itself, so whatever handles Done must do that. Any exception
' while localizing and assigning the default and cancel buttons is swallowed, and the form still
' opens. Start_frmSelectFieldNames only moves focus to the input box.
Imports Pronto

Public Class frmSearchStartsWith
    Private WithEvents FormReader As FormReader

    Public Event Done(ByVal result As System.Windows.Forms.DialogResult, ByVal strStartsWith As String)
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        MyNew()
    End Sub

    Private Sub MyNew()
        Try
            FormReader = New FormReader(Me, False)
            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .SetDefaultButton(Me.BT_OK)
                .SetCancelButton(Me.BT_Cancel)
            End With

        Catch ex As Exception
        End Try
    End Sub

    Public Sub Start_frmSelectFieldNames()
        TB_StartsWith.Focus()
    End Sub

    Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        ' The current text is passed even on Cancel, so receivers must check the result before
        ' using it.
        RaiseEvent Done(DialogResult.Cancel, Me.TB_StartsWith.Text)
    End Sub

    Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        RaiseEvent Done(DialogResult.OK, Me.TB_StartsWith.Text)
    End Sub
End Class
