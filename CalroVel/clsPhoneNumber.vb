''' <summary>
''' Holds one phone number as a field number and its value. FieldName turns the number into a label
''' through Get_LocalisedFieldNameLong, and Number returns the stored value unchanged.
''' </summary>
Public Class clsPhoneNumber
    Dim PhoneNumberFieldNumber As Int32
    Dim PhoneNumberFieldValue As String

    Public Sub New(ByVal pPhoneNumberFieldNumber As Int32, ByVal pPhoneNumberFieldValue As String)
        PhoneNumberFieldNumber = pPhoneNumberFieldNumber
        PhoneNumberFieldValue = pPhoneNumberFieldValue
    End Sub

    Public Function FieldName() As String
        FieldName = Get_LocalisedFieldNameLong(PhoneNumberFieldNumber)
    End Function

    Public Function Number() As String
        Number = PhoneNumberFieldValue
    End Function

End Class
