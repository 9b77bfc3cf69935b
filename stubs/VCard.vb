' Stand-in for the maker's vCard library (ProntoVCard): plain vCard text, read in any version and
' written as vCard 3.0. Which property holds which contact field is the program's own business.
Imports System.Text

Namespace ProntoVCard

    Public Class vCardConst
        Public Shared sstrOwnVCFFolder As String = ""
    End Class

    ''' <summary>One line of a vCard: its name, its TYPE parameters and its value's components.</summary>
    Public Class vCardProperty
        Public Name As String = ""
        Public Types As New List(Of String)
        Public Values As New List(Of String)

        Public ReadOnly Property Value As String
            Get
                Return String.Join(";", Values)
            End Get
        End Property

        Public Function HasTypes(ByVal lstTypes As IEnumerable(Of String)) As Boolean
            For Each strType As String In lstTypes
                Dim boFound As Boolean = False
                For Each strOwnType As String In Types
                    If String.Equals(strType, strOwnType, StringComparison.OrdinalIgnoreCase) Then boFound = True
                Next
                If Not boFound Then Return False
            Next
            Return True
        End Function
    End Class

    Public Class vCard
        Public ReadOnly Properties As New List(Of vCardProperty)
    End Class

    Public Class vCardFile

        ''' <summary>All vCards of a file; a file without vCards gives none.</summary>
        Public Shared Function Read(ByVal strFileName As String) As List(Of vCard)
            Dim lstCards As New List(Of vCard)
            Dim objCard As vCard = Nothing
            For Each strLine As String In Unfold(File.ReadAllText(strFileName, Encoding.UTF8))
                Dim objProperty As vCardProperty = ParseLine(strLine)
                If objProperty Is Nothing Then Continue For
                If objProperty.Name = "BEGIN" AndAlso objProperty.Value.ToUpper = "VCARD" Then
                    objCard = New vCard
                ElseIf objProperty.Name = "END" AndAlso objCard IsNot Nothing Then
                    lstCards.Add(objCard)
                    objCard = Nothing
                ElseIf objCard IsNot Nothing Then
                    objCard.Properties.Add(objProperty)
                End If
            Next
            Return lstCards
        End Function

        ''' <summary>A line that starts with a space or tab continues the line before it.</summary>
        Private Shared Function Unfold(ByVal strText As String) As List(Of String)
            Dim lstLines As New List(Of String)
            For Each strLine As String In strText.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
                If (strLine.StartsWith(" ") OrElse strLine.StartsWith(vbTab)) AndAlso lstLines.Count > 0 Then
                    lstLines(lstLines.Count - 1) &= strLine.Substring(1)
                ElseIf strLine.Length > 0 Then
                    lstLines.Add(strLine)
                End If
            Next
            Return lstLines
        End Function

        ''' <summary>"group.NAME;TYPE=a,b;PARAM=x:value" into name, types and the value's components.</summary>
        Private Shared Function ParseLine(ByVal strLine As String) As vCardProperty
            Dim intColon As Integer = strLine.IndexOf(":"c)
            If intColon < 0 Then Return Nothing
            Dim aryHead() As String = strLine.Substring(0, intColon).Split(";"c)
            Dim objProperty As New vCardProperty
            objProperty.Name = aryHead(0).Substring(aryHead(0).IndexOf("."c) + 1).ToUpper
            For i As Integer = 1 To aryHead.Length - 1
                Dim aryParameter() As String = aryHead(i).Split("="c)
                If aryParameter.Length = 1 Then
                    objProperty.Types.Add(aryParameter(0))
                ElseIf aryParameter(0).ToUpper = "TYPE" Then
                    objProperty.Types.AddRange(aryParameter(1).Trim(""""c).Split(","c))
                End If
            Next
            objProperty.Values = SplitValue(strLine.Substring(intColon + 1))
            Return objProperty
        End Function

        ''' <summary>Splits at the ";" that are not escaped and undoes the escapes \\ \; \, \n.</summary>
        Private Shared Function SplitValue(ByVal strValue As String) As List(Of String)
            Dim lstValues As New List(Of String)
            Dim sbValue As New StringBuilder
            Dim i As Integer = 0
            While i < strValue.Length
                Dim c As Char = strValue(i)
                If c = "\"c AndAlso i + 1 < strValue.Length Then
                    i += 1
                    sbValue.Append(If("nN".Contains(strValue(i)), vbCrLf, CStr(strValue(i))))
                ElseIf c = ";"c Then
                    lstValues.Add(sbValue.ToString)
                    sbValue.Clear()
                Else
                    sbValue.Append(c)
                End If
                i += 1
            End While
            lstValues.Add(sbValue.ToString)
            Return lstValues
        End Function

        Private Shared Function Escape(ByVal strValue As String) As String
            Return strValue.Replace("\", "\\").Replace(";", "\;").Replace(",", "\,").Replace(vbCrLf, "\n").Replace(vbLf, "\n")
        End Function

        ''' <summary>Writes the vCards as vCard 3.0, lines folded after 75 characters.</summary>
        Public Shared Sub Write(ByVal strFileName As String, ByVal lstCards As IEnumerable(Of vCard))
            Dim sbText As New StringBuilder
            For Each objCard As vCard In lstCards
                sbText.Append("BEGIN:VCARD" & vbCrLf & "VERSION:3.0" & vbCrLf)
                For Each objProperty As vCardProperty In objCard.Properties
                    Dim strLine As String = objProperty.Name
                    If objProperty.Types.Count > 0 Then strLine &= ";TYPE=" & String.Join(",", objProperty.Types)
                    Dim lstValues As New List(Of String)
                    For Each strValue As String In objProperty.Values
                        lstValues.Add(Escape(strValue))
                    Next
                    strLine &= ":" & String.Join(";", lstValues)
                    While strLine.Length > 75
                        sbText.Append(strLine.Substring(0, 75) & vbCrLf)
                        strLine = " " & strLine.Substring(75)
                    End While
                    sbText.Append(strLine & vbCrLf)
                Next
                sbText.Append("END:VCARD" & vbCrLf)
            Next
            File.WriteAllText(strFileName, sbText.ToString, New UTF8Encoding(False))
        End Sub

    End Class

End Namespace
