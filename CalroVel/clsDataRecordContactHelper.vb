Imports System.Reflection

''' <summary>Reads and writes a contact's fields by their FieldCode names.</summary>
Public Class clsDataRecordContactHelper

    Public Shared Function ItemIDGet(ByVal objContact As clsDataRecordContact) As Integer
        Return objContact.ItemID
    End Function

    Private Shared Function FieldProperty(ByVal strFieldCode As String) As PropertyInfo
        Return GetType(clsDataRecordContact).GetProperty(strFieldCode)
    End Function

    ''' <summary>The field's text: "" when it is empty or not a field; a date not set is "".</summary>
    Public Shared Function GetField(ByVal objContact As clsDataRecordContact, ByVal strFieldCode As String) As String
        Dim objProperty As PropertyInfo = FieldProperty(strFieldCode)
        If objContact Is Nothing OrElse objProperty Is Nothing Then Return ""
        Dim objValue As Object = objProperty.GetValue(objContact, Nothing)
        If TypeOf objValue Is Date Then
            If CDate(objValue) = Nothing Then Return ""
            Return CDate(objValue).ToShortDateString
        End If
        If objValue Is Nothing Then Return ""
        Return objValue.ToString
    End Function

    ''' <summary>Sets the field from its text; a date field takes "" as not set and ignores text that is no date.</summary>
    Public Shared Sub SetField(ByVal objContact As clsDataRecordContact, ByVal strFieldCode As String, ByVal strValue As String)
        Dim objProperty As PropertyInfo = FieldProperty(strFieldCode)
        If objProperty Is Nothing OrElse Not objProperty.CanWrite Then Exit Sub
        If objProperty.PropertyType Is GetType(Date) Then
            Dim datValue As Date
            If strValue.Length = 0 Then
                objProperty.SetValue(objContact, New Date, Nothing)
            ElseIf Date.TryParse(strValue, datValue) Then
                objProperty.SetValue(objContact, datValue, Nothing)
            End If
        ElseIf objProperty.PropertyType Is GetType(String) Then
            objProperty.SetValue(objContact, strValue, Nothing)
        End If
    End Sub

End Class
