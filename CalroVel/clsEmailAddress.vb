''' <summary>
''' class EmailAddress: to store data for an EMail address field
''' </summary>
''' <remarks></remarks>
Public Class clsEmailAddress
    ''' <summary>
    ''' Field number used to look up the localized field name.
    ''' </summary>
    Dim EmailAddressFieldNumber As Int32
    Dim EmailAddressFieldValue As String

    Public Sub New(ByVal pEmailAddressFieldNumber As Int32, ByVal pEmailAddressFieldValue As String)
        EmailAddressFieldNumber = pEmailAddressFieldNumber
        EmailAddressFieldValue = pEmailAddressFieldValue
    End Sub

    ''' <summary>
    ''' Name for display, looked up by field number.
    ''' </summary>
    Public Function FieldName() As String
        FieldName = Get_LocalisedFieldNameLong(EmailAddressFieldNumber)
    End Function

    Public Function FieldValue() As String
        FieldValue = EmailAddressFieldValue
    End Function

End Class
