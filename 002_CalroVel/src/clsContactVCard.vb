Imports ProntoVCard

''' <summary>
''' Which vCard property holds which contact field, for import and export alike. A row is one
''' property: its name, the TYPEs it carries and the field of each component of its value. Rows of
''' the same name and TYPEs (HOME, then HOME again) are filled in their order.
''' </summary>
Public Class clsContactVCard

    Private Class clsRow
        Public Name As String
        Public Types() As String
        Public Fields() As String

        Public Sub New(ByVal strName As String, ByVal strTypes As String, ByVal strFields As String)
            Name = strName
            Types = strTypes.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Fields = strFields.Split(";"c)
        End Sub
    End Class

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

    Private Shared Function RowValues(ByVal objContact As clsDataRecordContact, ByVal objRow As clsRow) As List(Of String)
        Return objRow.Fields.Select(Function(f) If(f.Length = 0, "", clsDataRecordContactHelper.GetField(objContact, f))).ToList
    End Function

    Public Shared Function ToVCard(ByVal objContact As clsDataRecordContact) As vCard
        Dim objCard As New vCard
        For Each objRow As clsRow In m_aryRows
            Dim lstValues As List(Of String) = RowValues(objContact, objRow)
            If lstValues.Exists(Function(v) v.Length > 0) OrElse objRow.Name = "N" OrElse objRow.Name = "FN" Then
                objCard.Properties.Add(New vCardProperty With {.Name = objRow.Name, .Types = objRow.Types.ToList, .Values = lstValues})
            End If
        Next
        Return objCard
    End Function

    ''' <summary>A new contact (ItemID not set) with the fields of the vCard.</summary>
    Public Shared Function FromVCard(ByVal objCard As vCard) As clsDataRecordContact
        Dim objContact As New clsDataRecordContact
        For Each objProperty As vCardProperty In objCard.Properties
            Dim objRow As clsRow = Array.Find(m_aryRows, Function(r) r.Name = objProperty.Name AndAlso objProperty.HasTypes(r.Types) AndAlso
                                                  RowValues(objContact, r).TrueForAll(Function(v) v.Length = 0))
            If objRow Is Nothing Then Continue For
            If objRow.Fields.Length = 1 Then objProperty.Values = New List(Of String) From {objProperty.Value}
            For i As Integer = 0 To Math.Min(objRow.Fields.Length, objProperty.Values.Count) - 1
                Dim strValue As String = objProperty.Values(i)
                If objRow.Fields(i).EndsWith("InternString") Then strValue = Left(strValue.Replace("-", ""), 8)
                Try
                    If objRow.Fields(i).Length > 0 AndAlso strValue.Length > 0 Then clsDataRecordContactHelper.SetField(objContact, objRow.Fields(i), strValue)
                Catch ex As Exception
                End Try
            Next
        Next
        Return objContact
    End Function

End Class
