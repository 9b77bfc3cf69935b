Imports System.IO
Imports System.Text

''' <summary>
''' The presenter's list of contacts (the ItemIDs of the filtered, sorted list), the position of the
''' current contact in it, and the CSV export.
''' </summary>
Public Class clsContactHelper

    Public Delegate Sub FieldEventHandler(ByRef FieldNumber As Integer)

    Public Event ErrorBeep(ByVal S As String)
    Public Event NewSpeechField As FieldEventHandler
    Public Event NewBrailleField As FieldEventHandler
    Public Event NewDisplayDetailBrailleField As FieldEventHandler

    Public ReadOnly TheContactsItemIDs As New List(Of Integer)

    Private ReadOnly m_objPresenter As clsAppContacts.clsContactPresenter

    Public Sub New(ByVal objPresenter As clsAppContacts.clsContactPresenter)
        m_objPresenter = objPresenter
    End Sub

    ''' <summary>1-based position in TheContactsItemIDs, 0 for none; it sets the current contact too.</summary>
    Public Property DBIndex As Integer
        Get
            Return clsDataRecordsMainManager.DBIndex
        End Get
        Set(ByVal value As Integer)
            clsDataRecordsMainManager.DBIndex = value
            SetCurrentContact()
        End Set
    End Property

    Public Function ItemId() As Integer
        Return clsDataRecordsMainManager.ItemId
    End Function

    Public Function IsTheContactNothing() As Boolean
        Return clsDataRecordsMainManager.IsTheContactNothing
    End Function

    Public Sub SetCurrentContact()
        Dim intIndex As Integer = clsDataRecordsMainManager.DBIndex
        If intIndex >= 1 AndAlso intIndex <= TheContactsItemIDs.Count Then
            clsDataRecordsMainManager.TheContact = clsDataRecordsMainManager.TheContactWithItemID(TheContactsItemIDs(intIndex - 1))
        Else
            clsDataRecordsMainManager.TheContact = Nothing
        End If
    End Sub

    Public Sub FirstContact()
        DBIndex = Math.Min(1, TheContactsItemIDs.Count)
    End Sub

    Public Sub LastContact()
        DBIndex = TheContactsItemIDs.Count
    End Sub

    ''' <summary>Moves by intDelta contacts, stopping at the ends; a move from an end beyond it beeps.</summary>
    Public Sub MoveContact(ByVal intDelta As Integer)
        Dim intNew As Integer = Math.Max(Math.Min(1, TheContactsItemIDs.Count), Math.Min(TheContactsItemIDs.Count, DBIndex + intDelta))
        If intNew = DBIndex Then
            SignalError()
        Else
            DBIndex = intNew
        End If
    End Sub

    Public Sub SignalError()
        RaiseEvent ErrorBeep("")
    End Sub

    ''' <summary>Tells that the field at the position is shown now, and is to be spoken when boSpeak.</summary>
    Public Sub AnnounceField(ByVal intPosition As Integer, ByVal boSpeak As Boolean)
        RaiseEvent NewBrailleField(intPosition)
        If intPosition > 0 Then RaiseEvent NewDisplayDetailBrailleField(intPosition)
        If boSpeak Then RaiseEvent NewSpeechField(intPosition)
    End Sub

    ''' <summary>
    ''' Writes the contacts of the selection (clsContactDefines.C_CONTACTSELECTIONTYPE_) with the
    ''' fields of the choice (C_CONTACTDATAFIELDSTYPE_) as a CSV file: a header of the fields' long
    ''' names, then a row per contact.
    ''' </summary>
    Public Sub WriteContactDataInCSVFileFkt(ByVal strContactSelectionTyp As String, ByVal strContactDataFieldsTyp As String, ByVal strFileNameAndPath As String, ByRef intContactsWritten As Integer)
        Dim lstFields As New List(Of Integer)
        Select Case strContactDataFieldsTyp
            Case clsContactDefines.C_CONTACTDATAFIELDSTYPE_DISPLAYMASK
                lstFields = clsAppContacts.clsContactPresenter.MaskFieldNumbers(m_objPresenter.DisplayMasterMaskFields)
            Case clsContactDefines.C_CONTACTDATAFIELDSTYPE_DETAILMASK
                lstFields = clsAppContacts.clsContactPresenter.MaskFieldNumbers(m_objPresenter.DisplayDetailMaskFields)
            Case clsContactDefines.C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK
                For Each intField As Integer In clsAppContacts.clsContactPresenter.MaskFieldNumbers(m_objPresenter.DisplayMasterMaskFields & "," & m_objPresenter.DisplayDetailMaskFields)
                    If Not lstFields.Contains(intField) Then lstFields.Add(intField)
                Next
            Case Else
                For intField As Integer = 1 To FieldMaxIndex - 1
                    lstFields.Add(intField)
                Next
        End Select

        Dim sbCSV As New StringBuilder
        sbCSV.AppendLine(CSVLine(lstFields, Nothing))
        intContactsWritten = 0
        For Each objContact As clsDataRecordContact In SelectedContacts(strContactSelectionTyp)
            sbCSV.AppendLine(CSVLine(lstFields, objContact))
            intContactsWritten += 1
        Next
        File.WriteAllText(strFileNameAndPath, sbCSV.ToString, Encoding.UTF8)
    End Sub

    ''' <summary>All contacts, the filtered list in its order, or the current contact.</summary>
    Public Function SelectedContacts(ByVal strContactSelectionTyp As String) As List(Of clsDataRecordContact)
        Select Case strContactSelectionTyp
            Case clsContactDefines.C_CONTACTSELECTIONTYPE_ALLFILTERED
                Dim lstFiltered As New List(Of clsDataRecordContact)
                For Each intItemID As Integer In TheContactsItemIDs
                    lstFiltered.Add(clsDataRecordsMainManager.TheContactWithItemID(intItemID))
                Next
                Return lstFiltered
            Case clsContactDefines.C_CONTACTSELECTIONTYPE_CURRENT
                Dim lstCurrent As New List(Of clsDataRecordContact)
                If Not IsTheContactNothing() Then lstCurrent.Add(clsDataRecordsMainManager.TheContact)
                Return lstCurrent
            Case Else
                Return New List(Of clsDataRecordContact)(clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll)
        End Select
    End Function

    ''' <summary>The fields' long names, or with a contact its values, as a CSV line.</summary>
    Private Shared Function CSVLine(ByVal lstFields As List(Of Integer), ByVal objContact As clsDataRecordContact) As String
        Dim lstValues As New List(Of String)
        For Each intField As Integer In lstFields
            If objContact Is Nothing Then
                lstValues.Add(CSVValue(Get_LocalisedFieldNameLong(intField)))
            Else
                lstValues.Add(CSVValue(clsDataRecordContactHelper.GetField(objContact, FieldCode(intField))))
            End If
        Next
        Return String.Join(",", lstValues)
    End Function

    ''' <summary>A value in quotes (quotes doubled) where it holds the separator, a quote or a line break.</summary>
    Private Shared Function CSVValue(ByVal strValue As String) As String
        If strValue.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return strValue
        Return """" & strValue.Replace("""", """""") & """"
    End Function

End Class
