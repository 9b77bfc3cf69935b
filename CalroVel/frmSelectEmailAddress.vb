' Shows the e-mail addresses of a caller-supplied collection in a list box and reports which one
' the user picked. The caller sets EmailAddresses, ContactDataTyp and strShow, then calls Init.
' Init copies each address into clsListItems, rebinds the list box to it and selects the first
' row. OK raises Done(True) and then Selected, which carries the chosen address and the two
' caller-set values unchanged. Cancel raises only Done(False), and in both cases the form is
' hidden rather than closed.
Imports Pronto
Public Class frmSelectEmailAddress
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        Me.MyNew()

    End Sub

    Private Sub MyNew()
        ' FormReader localizes the controls from CONTACT.XML and registers OK and Cancel as the
        ' form's default and cancel buttons.
        Me.FormReader = New FormReader(Me, False)

        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)

            .SetDefaultButton(Me.BT_OK)
            .SetCancelButton(Me.BT_Cancel)
        End With
    End Sub


    Public Sub Init()
        ' Any exception, such as EmailAddresses still being Nothing, is swallowed, so the form can
        ' still be shown with an empty list.
        Try
            Me.FillFields()

            ' Row 0 is only selected when rows exist, because setting SelectedIndex to 0 on an
            ' empty ListBox throws.
            If Me.LB_EMailAdresses.Items.Count > 0 Then
                Me.LB_EMailAdresses.SelectedIndex = 0
            End If

            Me.LB_EMailAdresses.Focus()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub FillFields()
        Me.List.UpDate(Me.EmailAddresses)

        ' The form keeps one CurrencyManager for the same List object: Refresh brings its position
        ' back into the refreshed contents, and clearing DataSource first makes the ListBox rebind
        ' and show them.
        CType(Me.BindingContext(Me.List), CurrencyManager).Refresh()
        Me.LB_EMailAdresses.DataSource = Nothing
        Me.LB_EMailAdresses.DataSource = Me.List
    End Sub

#Region "  Events   "

    Public Event Done(ByVal boOK As Boolean)
    Public Event Selected(ByVal EmailAddress As clsEmailAddress, _
                                ByVal ContactDataTyp As Pronto.Applications.Connection.AppConnectionContactData.enContactDataTyp, _
                                ByVal strShow As String)
#End Region

    Private Sub SaveAndExit()
        RaiseEvent Done(True)
        ' Done is raised before Selected. With no row selected the index is -1, so EmailAddress
        ' returns Nothing and Selected carries Nothing.
        RaiseEvent Selected(Me.List.EmailAddress(Me.LB_EMailAdresses.SelectedIndex), Me.ContactDataTyp, Me.strShow)
    End Sub

    Private Sub CancelDialog()
        RaiseEvent Done(False)
    End Sub

    Private Sub DoCommand(ByVal Name As String)
        Select Case Name
            Case "ButtonOk"
                Me.SaveAndExit()

                ' The form is hidden, not closed, so the instance and its public fields stay
                ' usable for another Init.
                Me.Hide()
                Return

            Case "ButtonCancel"
                Me.CancelDialog()
                Me.Hide()
                Return

        End Select
    End Sub

    Private Sub BT_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        Me.DoCommand("ButtonOk")
    End Sub

    Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        Me.DoCommand("ButtonCancel")
    End Sub

    Private WithEvents FormReader As Pronto.FormReader

    Public ContactDataTyp As Pronto.Applications.Connection.AppConnectionContactData.enContactDataTyp
    ''' <summary>
    ''' Must be set before Init, because FillFields iterates it.
    ''' </summary>
    Public EmailAddresses As clsEmailAddresses
    Public strShow As String

    Private List As New clsListItems

#Region " internal classes "

    Private Class clsListItem
        Friend EmailAddress As clsEmailAddress

        Public Overrides Function toString() As String
            Return Me.EmailAddress.FieldValue.ToString & " " & Me.EmailAddress.FieldName
        End Function

    End Class

    Private Class clsListItems
        Inherits ArrayList

        Public Sub UpDate(ByVal EmailAddresses As clsEmailAddresses)

            ' Clearing first keeps repeated Init calls from adding duplicate rows.
            Me.Clear()

            Dim Item As clsListItem

            For Each EmailAddress As clsEmailAddress In EmailAddresses

                Item = New clsListItem
                Item.EmailAddress = EmailAddress
                Me.Add(Item)
            Next

        End Sub


        Public Function EmailAddress(ByVal SelectedIndex As Integer) As clsEmailAddress
            ' Guards against the -1 index of an empty selection, returning Nothing instead of
            ' throwing.
            If (0 <= SelectedIndex And SelectedIndex < Me.Count) Then
                Return CType(Me.Item(SelectedIndex), clsListItem).EmailAddress
            Else
                Return Nothing
            End If
        End Function

    End Class
#End Region


End Class
