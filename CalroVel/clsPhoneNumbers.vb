''' <summary>
''' Collects phone number entries, adding one only when its value is not blank after trimming.
''' PhoneNumber casts a stored item back to clsPhoneNumber for callers.
''' </summary>
Public Class clsPhoneNumbers
    Inherits ArrayList

    Public Overloads Sub Add(ByVal pPhoneNumberFieldNumber As Int32, ByVal pPhoneNumberFieldValue As String)
        Dim PhoneNumber As clsPhoneNumber

        If pPhoneNumberFieldValue.Trim.Length > 0 Then

            PhoneNumber = New clsPhoneNumber(pPhoneNumberFieldNumber, pPhoneNumberFieldValue)
            Add(CObj(PhoneNumber))

        End If
    End Sub

    Public Function PhoneNumber(ByVal Index As Integer) As clsPhoneNumber
        Return CType(Item(Index), clsPhoneNumber)
    End Function
End Class
