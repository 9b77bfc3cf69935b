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

End Module
