Imports ProntoVCard

''' <summary>
''' Which vCard property holds which contact field, for import and export alike. A row is one
''' property: its name, the TYPEs it carries and the field of each component of its value. Rows of
''' the same name and TYPEs (HOME, then HOME again) are filled in their order.
''' </summary>
Public Class clsContactVCard

    ''' <summary>
    ''' One vCard property per row. Types drops empty entries, so "" means a row with no TYPEs.
    ''' Fields keeps empty entries, so each position lines up with one component of the value.
    ''' </summary>
    Private Class clsRow
        Public Name As String
        Public Types() As String
        Public Fields() As String

        Public Sub New(ByVal strName As String, ByVal strTypes As String, ByVal strFields As String)
            Name = strName
            Types = strTypes.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            ' For ADR the leading ";;" gives two empty field names, so the street lands in the
            ' third component. The ADR order is post office box, extended address, street, city,
            ' region, postal code, country, so there are 7 fields in all.
            Fields = strFields.Split(";"c)
        End Sub
    End Class

    ''' <summary>
    ''' Rows are tried top-down. On import FreeRow takes the first matching row that is still empty,
    ''' so a second HOME number goes to Home2TelephoneNumber and a fourth EMAIL is dropped. Export
    ''' writes properties in this same order.
    ''' </summary>
    Private Shared ReadOnly m_aryRows() As clsRow = {
        New clsRow("N", "", "LastName;FirstName;MiddleName;Title;Suffix"),
        New clsRow("FN", "", "FileAs"),
        New clsRow("ORG", "", "CompanyName;Department"),
        New clsRow("TITLE", "", "JobTitle"),
        New clsRow("TEL", "HOME,FAX", "HomeFaxNumber"),
        New clsRow("TEL", "WORK,FAX", "BusinessFaxNumber"),
        New clsRow("TEL", "CELL", "MobileTelephoneNumber"),
        New clsRow("TEL", "CAR", "CarTelephoneNumber"),
        New clsRow("TEL", "PAGER", "PagerNumber"),
        New clsRow("TEL", "X-ASSISTANT", "AssistantTelephoneNumber"),
        New clsRow("TEL", "X-RADIO", "RadioTelephoneNumber"),
        New clsRow("TEL", "HOME", "HomeTelephoneNumber"),
        New clsRow("TEL", "HOME", "Home2TelephoneNumber"),
        New clsRow("TEL", "WORK", "BusinessTelephoneNumber"),
        New clsRow("TEL", "WORK", "Business2TelephoneNumber"),
        New clsRow("EMAIL", "INTERNET", "Email1Address"),
        New clsRow("EMAIL", "INTERNET", "Email2Address"),
        New clsRow("EMAIL", "INTERNET", "Email3Address"),
        New clsRow("ADR", "HOME", ";;HomeAddressStreet;HomeAddressCity;HomeAddressState;HomeAddressPostalCode;HomeAddressCountry"),
        New clsRow("ADR", "WORK", ";;BusinessAddressStreet;BusinessAddressCity;BusinessAddressState;BusinessAddressPostalCode;BusinessAddressCountry"),
        New clsRow("ADR", "", ";;OtherAddressStreet;OtherAddressCity;OtherAddressState;OtherAddressPostalCode;OtherAddressCountry"),
        New clsRow("BDAY", "", "BirthdayInternString"),
        New clsRow("X-ANNIVERSARY", "", "AnniversaryInternString"),
        New clsRow("URL", "", "WebPage"),
        New clsRow("NOTE", "", "Body"),
        New clsRow("CATEGORIES", "", "Categories"),
        New clsRow("X-ASSISTANT", "", "AssistantName"),
        New clsRow("X-SPOUSE", "", "Spouse"),
        New clsRow("X-CHILDREN", "", "Children"),
        New clsRow("X-OFFICE", "", "OfficeLocation")}

    ''' <summary>
    ''' Returns one string per field, in field order. An empty field name gives "" so later
    ''' components keep their positions. For example, ADR HOME returns 7 values, the first two "".
    ''' </summary>
    Private Shared Function RowValues(ByVal objContact As clsDataRecordContact, ByVal objRow As clsRow) As List(Of String)
        Dim lstValues As New List(Of String)
        For Each strField As String In objRow.Fields
            If strField.Length = 0 Then lstValues.Add("") Else lstValues.Add(clsDataRecordContactHelper.GetField(objContact, strField))
        Next
        Return lstValues
    End Function

    ''' <summary>The first row of the property's name and TYPEs whose fields are all still empty.</summary>
    Private Shared Function FreeRow(ByVal objContact As clsDataRecordContact, ByVal objProperty As vCardProperty) As clsRow
        For Each objRow As clsRow In m_aryRows
            ' All of a row's values joined empty means none of its fields is set yet. This lets
            ' each row take only one property during an import.
            If objRow.Name = objProperty.Name AndAlso objProperty.HasTypes(objRow.Types) AndAlso String.Join("", RowValues(objContact, objRow)).Length = 0 Then Return objRow
        Next
        Return Nothing
    End Function

    ''' <summary>True when the property has no TYPE but VOICE or PREF, which say nothing of home or work.</summary>
    Private Shared Function IsUntyped(ByVal objProperty As vCardProperty) As Boolean
        ' A property with no TYPEs at all returns True, because the loop never runs.
        For Each strType As String In objProperty.Types
            If strType.ToUpper <> "VOICE" AndAlso strType.ToUpper <> "PREF" Then Return False
        Next
        Return True
    End Function

    Public Shared Function ToVCard(ByVal objContact As clsDataRecordContact) As vCard
        Dim objCard As New vCard
        For Each objRow As clsRow In m_aryRows
            Dim lstValues As List(Of String) = RowValues(objContact, objRow)
            ' A row is written only when at least one of its fields has text, except N and FN,
            ' which are always written, even empty.
            If String.Join("", lstValues).Length > 0 OrElse objRow.Name = "N" OrElse objRow.Name = "FN" Then
                Dim objProperty As New vCardProperty
                objProperty.Name = objRow.Name
                objProperty.Types.AddRange(objRow.Types)
                objProperty.Values = lstValues
                objCard.Properties.Add(objProperty)
            End If
        Next
        Return objCard
    End Function

    ''' <summary>
    ''' A new contact (ItemID not set) with the fields of the vCard. An untyped TEL counts as a home
    ''' number, an untyped EMAIL as an internet address.
    ''' </summary>
    Public Shared Function FromVCard(ByVal objCard As vCard) As clsDataRecordContact
        Dim objContact As New clsDataRecordContact
        For Each objProperty As vCardProperty In objCard.Properties
            ' The TYPE is added to the property inside the card passed in, so that card is changed
            ' by the import.
            If objProperty.Name = "TEL" AndAlso IsUntyped(objProperty) Then objProperty.Types.Add("HOME")
            If objProperty.Name = "EMAIL" AndAlso IsUntyped(objProperty) Then objProperty.Types.Add("INTERNET")
            Dim objRow As clsRow = FreeRow(objContact, objProperty)
            ' A property without a free row is skipped, for example an unknown name or a fourth
            ' EMAIL.
            If objRow Is Nothing Then Continue For
            ' For a one-field row, Values is reduced to the single item from Value, so index 0
            ' below holds the whole text.
            If objRow.Fields.Length = 1 Then
                Dim strWhole As String = objProperty.Value
                objProperty.Values.Clear()
                objProperty.Values.Add(strWhole)
            End If
            ' Stops at the shorter of fields and components. Extra components are ignored, and
            ' fields beyond the last component stay unset.
            For i As Integer = 0 To Math.Min(objRow.Fields.Length, objProperty.Values.Count) - 1
                Dim strValue As String = objProperty.Values(i)
                ' Date fields keep the first 8 characters without dashes. For example,
                ' "1980-05-17" gives "19800517", and a shorter text stays whole.
                If objRow.Fields(i).EndsWith("InternString") Then strValue = Left(strValue.Replace("-", ""), 8)
                Try
                    ' Empty field names (the ADR placeholders) and empty values are not set. An
                    ' exception from SetField is swallowed, so one bad value does not stop the
                    ' rest of the import.
                    If objRow.Fields(i).Length > 0 AndAlso strValue.Length > 0 Then clsDataRecordContactHelper.SetField(objContact, objRow.Fields(i), strValue)
                Catch ex As Exception
                End Try
            Next
        Next
        ' The contact has no ItemID yet.
        Return objContact
    End Function

End Class
