' Lets the user choose which contact field to sort by, or choose to sort by the display master
' mask instead, and reports the choice through the Done event. Start_frmSelectFieldNames must be
' called first: it strips brackets from the incoming field code, fills and sorts the field list,
' selects the start field and sets the checkbox. The private List mirrors the list box, which is
' bound to it, and its SelectedIndex is kept in step by the SelectedIndexChanged handler. On OK,
' SaveAndExit rebuilds a bracketed field code and compares it with clsContactSettings to decide
' whether a resort is needed.
Option Strict Off
Option Explicit On

Partial Public Class frmSort

    Private WithEvents FormReader As Pronto.FormReader
    Public Event Done(ByVal result As System.Windows.Forms.DialogResult, ByVal strStartSelectionPara As String, ByVal intSortByDisplayMasterMask As Integer, ByVal boResort As Boolean)
    ''' <summary>
    ''' This is the fallback when the start selection matches no field code; SaveAndExit uses the
    ''' bracketed form "[FileAs]" for the same purpose.
    ''' </summary>
    Public Const C_DEFAULT_SORT_FIELD As String = "FileAs"
#Region "list items"
    Private Class clsListItem
        Public I As Integer
        Private strBraille As String = ""
        Private strSpeech As String = ""
        ''' <summary>
        ''' The list box display and clsListItemComparer both use this value, and any exception
        ''' turns into "" so that sorting and display keep working.
        ''' </summary>
        Overrides Function ToString() As String
            Try
                Return GetStringBraille()
            Catch ex As Exception
                Return ""
            End Try
        End Function
        Function GetStringSpeech() As String
            ' An empty string means the name has not been fetched yet, so a lookup that returns ""
            ' is repeated on every call.
            If strSpeech.Length = 0 Then
                strSpeech = Get_LocalisedFieldNameLong(I)
            End If
            Return strSpeech
        End Function
        Function GetStringBraille() As String
            If strBraille.Length = 0 Then
                strBraille = Get_LocalisedFieldNameShort(I)
            End If
            Return strBraille
        End Function
        Function ToFieldCode() As String
            Dim s As String = FieldCode(I)
            Return s
        End Function
        Function ToFieldnameShort() As String
            Dim s As String = GetStringBraille()
            Return s
        End Function
        Function ToFieldnameLong() As String
            Dim s As String = GetStringSpeech()
            Return s
        End Function
    End Class
    Class clsListItemComparer
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim s1, s2 As String
            s1 = DirectCast(x, clsListItem).ToString()
            s2 = DirectCast(y, clsListItem).ToString()
            ' Comparison ignores case and is based on the short names that the list box displays.
            Return New CaseInsensitiveComparer().Compare(s1, s2)
        End Function
    End Class
    ''' <summary>
    ''' This ArrayList is the list box DataSource, so SelectedIndex is a position in the sorted
    ''' list, not a field number.
    ''' </summary>
    Private Class clsListItems
        Inherits ArrayList
        Public SelectedIndex As Integer
        Sub UpDate()
            Dim i As Integer
            Clear()
            For i = 0 To 48
                Select Case i
                    ' Field numbers 0, 5 and 48 are skipped, which leaves 46 items (1–4 and 6–47).
                    Case 0, 5, 48
                    Case Else
                        Dim v As New clsListItem
                        v.I = i
                        Me.Add(v)
                End Select
            Next
            ' After sorting, list positions no longer equal field numbers, which is why
            ' SelectStartSelection searches by I.
            Sort(New clsListItemComparer) 'sort by msg
        End Sub
        Function SelectedItemStr() As String
            ' An out-of-range index such as -1 yields "" here; SelectedItemNbr yields 0 in the
            ' same case.
            If 0 <= SelectedIndex And SelectedIndex < Count Then
                SelectedItemStr = DirectCast(Item(SelectedIndex), clsListItem).ToFieldCode
            Else
                SelectedItemStr = ""
            End If
        End Function
        Function SelectedItemLongNameStr() As String
            If 0 <= SelectedIndex And SelectedIndex < Count Then
                SelectedItemLongNameStr = DirectCast(Item(SelectedIndex), clsListItem).ToFieldnameLong
            Else
                SelectedItemLongNameStr = ""
            End If
        End Function
        Function SelectedItemShortNameStr() As String
            If 0 <= SelectedIndex And SelectedIndex < Count Then
                SelectedItemShortNameStr = DirectCast(Item(SelectedIndex), clsListItem).ToFieldnameShort
            Else
                SelectedItemShortNameStr = ""
            End If
        End Function
        Function SelectedItemNbr() As Integer
            If 0 <= SelectedIndex And SelectedIndex < Count Then
                SelectedItemNbr = DirectCast(Item(SelectedIndex), clsListItem).I
            Else
                SelectedItemNbr = 0
            End If
        End Function
    End Class

    Private List As New clsListItems
#End Region
    Public Sub New()
        InitializeComponent()
        MyNew()
    End Sub
    Private Sub MyNew()
        ' If FormReader setup fails, the error is swallowed and the form still works without
        ' localization.
        Try
            Me.FormReader = New Pronto.FormReader(Me, False)

            With Me.FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
            End With
        Catch ex As Exception

        End Try
    End Sub
    Private m_strStartSelection As String
    Public Sub Start_frmSelectFieldNames(ByVal strStartSelectionPara As String, ByVal intSortByDisplayMasterMask As Integer)
        Try
            ' The brackets are removed so that "[FileAs]" matches the plain codes returned by
            ' FieldCode; SaveAndExit adds them back.
            m_strStartSelection = strStartSelectionPara.Replace("[", "")
            m_strStartSelection = m_strStartSelection.Replace("]", "")
            ' FillFields must run first, because SelectStartSelection searches the freshly built
            ' List.
            Call FillFields()
            Call SelectStartSelection()
            ' Any nonzero mask value checks the box.
            If intSortByDisplayMasterMask = 0 Then
                Me.CB_SortByDisplayMasterMask.Checked = False
            Else
                Me.CB_SortByDisplayMasterMask.Checked = True
            End If
            ' This explicit call is needed because CheckStateChanged does not fire when the box
            ' already held the same state.
            Call ShowDialogElements()
        Catch ex As Exception
        End Try
        ' This is a separate Try, so focusing is still attempted even if the setup above failed.
        Try
            Me.BringToFront()
            Me.Focus()
            Me.CB_SortByDisplayMasterMask.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FillFields()
        List.UpDate()
        ' Clearing the DataSource first forces a rebind, because the same List instance is
        ' assigned again after being refilled.
        Me.LB_SortByField.DataSource = Nothing
        Me.LB_SortByField.DataSource = List
    End Sub
    Private Sub SelectStartSelection()
        Dim i As Integer
        Dim j As Integer

        Try
            i = -1
            j = -1
            ' Finds the field number whose code equals the start selection, leaving i at -1 when
            ' none matches.
            For Number As Integer = 0 To 48
                If m_strStartSelection = FieldCode(Number) Then
                    i = Number
                    Exit For
                End If
            Next
            ' An unknown code falls back to FileAs, and the search is repeated.
            If i < 0 Then
                m_strStartSelection = C_DEFAULT_SORT_FIELD
                For Number As Integer = 0 To 48
                    If m_strStartSelection = FieldCode(Number) Then
                        i = Number
                        Exit For
                    End If
                Next
            End If
            ' For a positive field number, the code looks up the item's position in the sorted
            ' list; otherwise i is written directly as a position, and -1 leaves nothing selected.
            If i > 0 Then
                For p As Integer = 0 To List.Count - 1
                    If DirectCast(List(p), clsListItem).I = i Then
                        j = p
                        Exit For
                    End If
                Next
                ' j stays -1 for fields that are not listed, such as 5 or 48, so the previous
                ' selection is left unchanged.
                If j >= 0 Then
                    Me.List.SelectedIndex = j
                    Me.LB_SortByField.SelectedIndex = j
                End If
            Else
                Me.List.SelectedIndex = i
                Me.LB_SortByField.SelectedIndex = i
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ShowDialogElements()

        ' When sorting by the master mask, the field list and its label are hidden and disabled,
        ' because the field choice is not used.
        If Me.CB_SortByDisplayMasterMask.Checked = True Then
            Me.LB_SortByField.Visible = False
            Me.LB_SortByField.Enabled = False
            Me.L_SortByField.Visible = False
            Me.L_SortByField.Enabled = False
        Else
            Me.LB_SortByField.Visible = True
            Me.LB_SortByField.Enabled = True
            Me.L_SortByField.Visible = True
            Me.L_SortByField.Enabled = True
        End If
    End Sub
    Private Sub SaveAndExit()
        Dim boResort As Boolean
        Dim intSortByDisplayMasterMask As Integer
        Dim strSortFieldSelected As String

        boResort = False

        If Me.CB_SortByDisplayMasterMask.Checked = False Then
            intSortByDisplayMasterMask = 0
        Else
            intSortByDisplayMasterMask = 1
        End If

        ' "[FileAs]" is the default sent when nothing is selected.
        strSortFieldSelected = "[FileAs]"
        If Me.List.SelectedIndex >= 0 Then
            strSortFieldSelected = "[" & Me.List.SelectedItemStr & "]"
        End If

        ' A resort is flagged when the mode changes, or when field sorting stays active and the
        ' field differs. For example, with active mask 0 and "[FileAs]", choosing another field
        ' gives True, while any field change is ignored if mask 1 remains.
        If intSortByDisplayMasterMask <> clsContactSettings.ActiveSetting_SortByDisplayMasterMask Then
            boResort = True
        ElseIf clsContactSettings.ActiveSetting_SortByDisplayMasterMask = 0 Then
            If strSortFieldSelected <> clsContactSettings.ActiveSetting_SortFieldSelected Then
                boResort = True
            End If
        End If

        ' The form does not hide or close itself; the handler of Done decides that.
        RaiseEvent Done(DialogResult.OK, strSortFieldSelected, intSortByDisplayMasterMask, boResort)
    End Sub
    Private Sub CancelDialog()
        ' Cancel reports an empty field, mask 0 and no resort.
        RaiseEvent Done(DialogResult.Cancel, "", 0, False)
    End Sub
    Private Sub BT_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click
        SaveAndExit()
    End Sub
    Private Sub BT_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_Cancel.Click
        CancelDialog()
    End Sub

    Private Sub CB_SortByDisplayMasterMask_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_SortByDisplayMasterMask.CheckStateChanged
        ShowDialogElements()
    End Sub
    Private Sub LB_SortByField_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LB_SortByField.SelectedIndexChanged
        ' Because List is the DataSource, list box positions match List positions, so SaveAndExit
        ' can read the selection from List.
        Me.List.SelectedIndex = Me.LB_SortByField.SelectedIndex
    End Sub
    Private Sub FormReader_ON_SpeechOut(ByVal C As Pronto.FormReader.clsControl, ByRef content As String, ByRef label As String, ByRef ContentSpeechControl As Pronto.ParserControl) Handles FormReader.ON_SpeechOut
        ' Identifies the list box by comparing the Left and Top of C.C, joined with a colon,
        ' against the list box's own position.
        If (C.C.Left.ToString + ":" + C.C.Top.ToString = Me.LB_SortByField.Left.ToString + ":" + Me.LB_SortByField.Top.ToString) _
        AndAlso Me.LB_SortByField.SelectedItem IsNot Nothing Then
            ' Speech receives the long localized name, while the list box displays the short one.
            content = DirectCast(Me.LB_SortByField.SelectedItem, clsListItem).GetStringSpeech
        End If
    End Sub

End Class
