' Lists contact field numbers by their localized long names, sorted case-insensitively, and lets
' the user pick one whose long and short names are then edited in frmSelectFieldName.
' Start_frmSelectFieldNames stores a field code to preselect. Each Activated rebuilds the list and
' selects that code's row. OK only opens the name editor. When the editor reports OK, the new
' names are stored as user names, saved, the cached localized names are reset, and Done is raised
' with the field code and number. A cancel in either form raises Done with Cancel, "" and 0. The
' chosen row is tracked in List.SelectedIndex, mirrored from the list box.
Imports Pronto

Public Class frmSelectFieldNames
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        Me.MyNew()
    End Sub

#Region " public class "

    Public Class clsListItemComparer : Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Compares by display text, the localized long name, so the sort order follows the
            ' current language and any user renames.
            Return New CaseInsensitiveComparer().Compare(CType(x, clsListItem).ToString, CType(y, clsListItem).ToString)
        End Function
    End Class

#End Region

#Region "  Events   "

    Private WithEvents FormReader As FormReader

    ''' <summary>
    ''' FS is the field code and FI the field number; a cancel sends "" and 0.
    ''' </summary>
    Public Event Done(ByVal result As System.Windows.Forms.DialogResult, _
       ByVal FS As String, _
       ByVal FI As Integer)

#End Region

    Private Sub MyNew()

        Me.FormReader = New FormReader(Me, False)

        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)

            .SetDefaultButton(Me.ButtonOk)
            .SetCancelButton(Me.ButtonCancel)

        End With

    End Sub

    Private Sub FillFields()

        Me.List.UpDate()

        Me.LBFields.DataSource = Nothing
        Me.LBFields.DataSource = Me.List
    End Sub

    ''' <summary>
    ''' This runs on every activation, including when focus comes back from frmSelectFieldName. New
    ''' list items re-read their names, so renamed fields show their new labels.
    ''' </summary>
    Private Sub frmSelectField_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.FillFields()
        Me.SelectStartSelection()

        Me.BringToFront()
        Me.Focus()

        LBFields.Focus()

    End Sub

    Private m_strStartSelection As String
    Public Sub Start_frmSelectFieldNames(ByVal strStartSelectionPara As String)
        ' The brackets are stripped so that "[Code]" matches the plain "Code" stored in FieldCode.
        ' The code is only stored here and is applied on the next Activated.
        m_strStartSelection = strStartSelectionPara.Replace("[", "")
        m_strStartSelection = m_strStartSelection.Replace("]", "")
        Try
            LBFields.Focus()
        Catch ex As System.Exception


        End Try


    End Sub

    Private Sub SelectStartSelection()
        Dim intSearchPos As Integer
        Dim intCounterPara As Integer
        Dim intCounterPos As Integer
        Dim intStartSelectionPos As Integer

        Try
            intSearchPos = -1
            intStartSelectionPos = -1
            ' Scans the same field numbers 0 to 48 that UpDate walks and stops at the first
            ' matching code.
            For intCounterPara = 0 To 48
                If m_strStartSelection = FieldCode(intCounterPara) Then
                    intSearchPos = intCounterPara
                    Exit For
                End If
            Next

            ' A match on field 0 is ignored; field 0 is never listed, so it has no row to select.
            If intSearchPos > 0 Then
                ' Because the list is sorted by name, a row's position differs from its field
                ' number. For example, field 7 may sit at row 2, so the row is found by comparing
                ' I.
                For intCounterPos = 0 To (List.Count - 1)
                    If CType(List.Item(intCounterPos), clsListItem).I = intSearchPos Then

                        intStartSelectionPos = intCounterPos
                        Exit For
                    End If
                Next
                If intStartSelectionPos >= 0 Then
                    List.SelectedIndex = intStartSelectionPos

                    LBFields.SelectedIndex = intStartSelectionPos

                End If
            End If

        Catch j As System.Exception

        End Try


    End Sub

    Private Sub LBFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBFields.SelectedIndexChanged
        ' SelectedItem is Nothing while DataSource is cleared during a rebuild. Skipping that case
        ' keeps the stored selection from being overwritten with -1.
        If Not Me.LBFields.SelectedItem Is Nothing Then
            Me.List.SelectedIndex = Me.LBFields.SelectedIndex
        End If

    End Sub

    Private WithEvents objfrmSelectFieldName As frmSelectFieldName

    ''' <summary>
    ''' The chosen field's names are edited in frmSelectFieldName; its OK makes them the user's
    ''' labels and reports the field.
    ''' </summary>
    Private Sub SaveAndExit()
        ' Returns 0 when nothing valid is selected; 0 is never a listed field number.
        Dim intField As Integer = Me.List.SelectedItemNbr
        ' The editor is created once and reused, keeping its WithEvents Done handler attached.
        If objfrmSelectFieldName Is Nothing Then objfrmSelectFieldName = New frmSelectFieldName
        objfrmSelectFieldName.Start_frmSelectFieldName(intField, Get_LocalisedFieldNameLong(intField), Get_LocalisedFieldNameShort(intField))
        objfrmSelectFieldName.Show()
        objfrmSelectFieldName.BringToFront()
    End Sub

    Private Sub SelectFieldName_Done(ByVal result As DialogResult, ByVal FieldNo As Integer, ByVal LongName As String, ByVal ShortName As String) Handles objfrmSelectFieldName.Done
        If result = DialogResult.OK Then
            ' The names are stored, saved and the cached names reset before Done is raised, so
            ' listeners already see the new labels.
            clsXMLContactLang.Set_LocalisedOrUserFieldName(FieldNo, clsXMLContactLang.enLangStringType.EN_LANG_LONG_USER, LongName)
            clsXMLContactLang.Set_LocalisedOrUserFieldName(FieldNo, clsXMLContactLang.enLangStringType.EN_LANG_SHORT_USER, ShortName)
            clsXMLContactLang.Save_UserFieldNames()
            modGlobals.Reset_LocalisedFieldName()
            RaiseEvent Done(DialogResult.OK, FieldCode(FieldNo), FieldNo)
        Else
            Me.CancelDialog()
        End If
    End Sub

    Private Sub CancelDialog()
        RaiseEvent Done(DialogResult.Cancel, "", 0)
    End Sub

    Private Sub DoCommand(ByVal Name As String)
        Select Case Name
            Case "ButtonOk"
                ' OK does not hide this form; the outcome arrives later through
                ' SelectFieldName_Done.
                Me.SaveAndExit()
                Return

            Case "ButtonCancel"
                Me.CancelDialog()

                Me.Hide()
                Return

        End Select
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Me.DoCommand("ButtonOk")
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DoCommand("ButtonCancel")
    End Sub

    Private List As New clsListItems

#Region " internal classes "

    Private Class clsListItem
        Public I As Integer
        ''' <summary>
        ''' S caches the long name; an empty S means it has not been looked up yet.
        ''' </summary>
        Private S As String = ""

        Public Overrides Function toString() As String
            If S.Length = 0 Then
                S = Get_LocalisedFieldNameLong(I)
            End If

            Return S
        End Function

        Public Function ToFieldCode() As String
            Return FieldCode(I)
        End Function

    End Class

    Private Class clsListItems
        Inherits ArrayList

        ''' <summary>
        ''' This is a position in the sorted list, not a field number, and it starts at 0.
        ''' </summary>
        Public SelectedIndex As Integer

        Public Sub UpDate()

            Me.Clear()
            Dim Item As clsListItem

            ' Numbers 0, 5 and 48 are skipped, leaving 46 fields out of the 49 values from 0 to
            ' 48.
            For I As Integer = 0 To 48
                Select Case I
                    Case 0, 5
                    Case 48
                    Case Else
                        Item = New clsListItem
                        Item.I = I
                        Me.Add(Item)

                End Select

            Next

            ' Sorting after the fill is why positions and field numbers diverge, which
            ' SelectStartSelection accounts for.
            Me.Sort(New frmSelectFieldNames.clsListItemComparer)

        End Sub


        Public Function SelectedItemStr() As String
            If (0 <= Me.SelectedIndex And Me.SelectedIndex < Me.Count) Then

                ' Returns "" when the stored position is outside the list.
                Return CType(Me.Item(Me.SelectedIndex), clsListItem).ToFieldCode
            Else
                Return ""
            End If
        End Function
        Public Function SelectedItemNbr() As Integer
            If (0 <= Me.SelectedIndex And Me.SelectedIndex < Me.Count) Then
                Return CType(Me.Item(Me.SelectedIndex), clsListItem).I
            Else
                Return 0
            End If
        End Function

    End Class
#End Region


End Class
