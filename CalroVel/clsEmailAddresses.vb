''' <summary>
''' Collects email address entries, adding one only when its value is not blank after trimming.
''' EmailAddress casts a stored item back to clsEmailAddress, whose FieldName resolves a label
''' through Get_LocalisedFieldNameLong.
''' </summary>
Public Class clsEmailAddresses
    Inherits ArrayList

    Public Overloads Sub Add(ByVal pEmailAddressFieldNumber As Int32, ByVal pEmailAddressFieldValue As String)
        Dim EmailAddress As clsEmailAddress

        If pEmailAddressFieldValue.Trim.Length > 0 Then
            EmailAddress = New clsEmailAddress(pEmailAddressFieldNumber, pEmailAddressFieldValue)
            Add(CObj(EmailAddress))
        End If
    End Sub

    Public Function EmailAddress(ByVal Index As Integer) As clsEmailAddress
        Return CType(Item(Index), clsEmailAddress)
    End Function

End Class
