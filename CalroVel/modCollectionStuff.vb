''' <summary>
''' The loop exits only once S is empty; an empty S gives an empty Collection.
''' </summary>
Module modCollectionStuff

    Public Function FillCollection(ByVal S As String) As Collection
        Dim RetVar As New Collection
        Dim strToken As String

        Do
            If S.Length = 0 Then
                Exit Do
            End If
            strToken = FirstToken(S, ",")
            RetVar.Add(strToken)
        Loop

        Return RetVar
    End Function

    ''' <summary>
    ''' Returns the text before the first Delimiter (all of S when there is none) and removes it and
    ''' the Delimiter from S.
    ''' </summary>
    Public Function FirstToken(ByRef S As String, ByVal Delimiter As String) As String
        Dim intPos As Integer = S.IndexOf(Delimiter, StringComparison.Ordinal)
        If intPos < 0 Then
            FirstToken = S
            S = ""
        Else
            FirstToken = S.Substring(0, intPos)
            S = S.Substring(intPos + Delimiter.Length)
        End If
    End Function

End Module
