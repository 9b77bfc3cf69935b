' Edits a field's long and short names in a dialog. Start_frmSelectFieldName saves the original
' values and fills the text boxes. OK and Cancel report back through the Done event, with the
' field number passed through unchanged, and then hide the form. OK refuses an empty long name and
' reports Cancel when neither name changed.
Imports SM = Pronto.StandardDialogs.MsgBox
Public Class frmSelectFieldName

#Region "Constructor and Destructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyNew()
    End Sub

    ' Inituializes the class
    Private Sub MyNew()
        ' A localization failure is swallowed, so the form still opens with its designer text and
        ' the default message string.
        Try
            FormReader = New Pronto.FormReader(Me, False)
            objFieldName_Strings = New FieldName_Strings
            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .LocalizeStrings(objFieldName_Strings, "CONTACT.XML", "")
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
            End With
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Variables"
    ''' <summary>
    ''' BT_OK_Click compares the text boxes against these originals to choose between OK and Cancel.
    ''' </summary>
    Private m_LongNameOrg As String
    Private m_ShortNameOrg As String
    Private m_FieldNoOrg As Integer

    Private WithEvents FormReader As Pronto.FormReader
    Private objFieldName_Strings As FieldName_Strings
#End Region

#Region "Events"
    Public Event Done(ByVal result As System.Windows.Forms.DialogResult, ByVal FieldNo As Integer, ByVal LongName As String, ByVal ShortName As String)
#End Region

    ''' <summary>
    ''' Call this before showing the form, since both button handlers report m_FieldNoOrg.
    ''' </summary>
    Public Sub Start_frmSelectFieldName(ByVal FieldNo As Integer, ByVal LongName As String, ByVal ShortName As String)
        m_FieldNoOrg = FieldNo
        m_LongNameOrg = LongName
        m_ShortNameOrg = ShortName

        Me.TB_FieldNameLong.Text = LongName
        Me.TB_FieldNameShort.Text = ShortName
        TB_FieldNameLong.Focus()
    End Sub

    Private Sub BT_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        ' The current text box contents are passed, not the originals, so listeners must check the
        ' result.
        RaiseEvent Done(Windows.Forms.DialogResult.Cancel, m_FieldNoOrg, Me.TB_FieldNameLong.Text, Me.TB_FieldNameShort.Text)
        Me.Hide()
    End Sub

    Private Sub BT_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_OK.Click

        If Me.TB_FieldNameLong.Text.Length = 0 Then
            SM.Show(objFieldName_Strings.MsgBox_MissingLongFieldName, Pronto.StandardDialogs.MsgBox.enButtons.OK_Only, Pronto.StandardDialogs.MsgBox.enDefaultBt.vbDefaultButton1, AddressOf MBMissingLongFieldName_done)
        Else

            ' With originals "Name" and "N", leaving both unchanged reports Cancel, while changing
            ' the short name to "Nm" reports OK.
            If m_LongNameOrg = Me.TB_FieldNameLong.Text AndAlso _
               m_ShortNameOrg = TB_FieldNameShort.Text Then
                RaiseEvent Done(Windows.Forms.DialogResult.Cancel, m_FieldNoOrg, Me.TB_FieldNameLong.Text, Me.TB_FieldNameShort.Text)
            Else
                RaiseEvent Done(Windows.Forms.DialogResult.OK, m_FieldNoOrg, Me.TB_FieldNameLong.Text, Me.TB_FieldNameShort.Text)
            End If

            ' The form is hidden only here; with an empty long name it stays open and the callback
            ' refocuses the long-name box.
            Me.Hide()
        End If

    End Sub

    Private Sub MBMissingLongFieldName_done(ByVal result As System.Windows.Forms.DialogResult)
        TB_FieldNameLong.Focus()
    End Sub

#Region "Strings"
    Private Class FieldName_Strings
        Public MsgBox_MissingLongFieldName As String = "Please insert a long field name"
    End Class
#End Region

End Class
