' Saves and loads the complete contact collection, clsContactsAll, either as XML through
' XmlSerializer or in binary form by handing its m_aryLiContactsAll list to MySerializer. Every
' method is Shared and reports success as a Boolean instead of throwing, and each failure is
' written with the file name to the shared log at clsContactSettings.objclsLog. The XML reader
' replaces the caller's object through its ByRef argument, while the binary reader works on the
' list already held by the object passed in, so the caller must supply an initialised object for
' it.
Imports System.IO
Imports System.Xml.Serialization
Imports CalroVel.clsDataRecordsMainManager
Imports ProtoBuf

Public Class clsDataRecordsStoreManager

    Public Shared Function DataRecords_Read_XML(ByVal Filename As String, ByRef objclsContactsAll As clsContactsAll) As Boolean
        Dim objSerializer As XmlSerializer
        Dim objStreamReader As TextReader
        Try
            ' Passing clsDataRecordContact as an extra type tells the serializer it may meet
            ' instances of that class inside the collection while reading.
            Dim ta(0) As Type
            ta(0) = GetType(clsDataRecordContact)
            objSerializer = New XmlSerializer(GetType(clsContactsAll), ta)
            ' Opening the file sits inside the outer Try, so a missing or unreadable file ends in
            ' a log entry and a False result.
            objStreamReader = New StreamReader(Filename)
            ' The ByRef argument is assigned only when deserialization succeeds, so on failure the
            ' caller keeps its previous object. The file is closed either way.
            Try
                objclsContactsAll = CType(objSerializer.Deserialize(objStreamReader), clsContactsAll)
            Finally
                objStreamReader.Close()
            End Try
            Return (True)
        Catch exp As Exception
            clsContactSettings.objclsLog.WriteLog("DataRecords_Read_XML " & Filename & " " & exp.Message)
            Return (False)
        End Try
    End Function

    Public Shared Function DataRecords_Write_XML(ByVal Filename As String, ByVal objclsContactsAll As clsContactsAll) As Boolean
        Try
            Dim ser As New XmlSerializer(GetType(clsContactsAll))
            Dim writer As TextWriter
            ' StreamWriter replaces the content of an existing file.
            writer = New StreamWriter(Filename)
            Dim ns As New XmlSerializerNamespaces()
            ' An empty prefix mapped to an empty namespace stops XmlSerializer from writing the
            ' default xsi and xsd namespace declarations on the root element.
            ns.Add("", "")
            Try
                ser.Serialize(writer, objclsContactsAll, ns)
            Finally
                writer.Close()
            End Try
            Return (True)
        Catch exp As Exception
            clsContactSettings.objclsLog.WriteLog("DataRecords_Write_XML " & Filename & " " & exp.Message)
            Return (False)
        End Try
    End Function

    Public Shared Function DataRecords_Write_Bin(ByVal Filename As String, ByVal objclsContactsAll As clsContactsAll) As Boolean


        Dim lboolSuccess As Boolean = True
        Try
            ' FileMode.Create truncates any existing file, so its earlier content is gone once
            ' this line succeeds.
            Dim myFileInfo As System.IO.FileStream = New System.IO.FileStream(Filename, FileMode.Create, FileAccess.Write)
            Dim ser As MySerializer
            ser = New MySerializer()

            ' The inner Catch only records the failure, so the stream is still closed below before
            ' the result is returned.
            Try
                ser.Serialize(myFileInfo, objclsContactsAll.m_aryLiContactsAll)
            Catch ex As Exception
                clsContactSettings.objclsLog.WriteLog("DataRecords_Write_Bin " & Filename & " " & ex.Message)
                lboolSuccess = False
            End Try
            myFileInfo.Close()
            Return (lboolSuccess)
        Catch exp As Exception
            clsContactSettings.objclsLog.WriteLog("DataRecords_Write_Bin " & Filename & " " & exp.Message)
            Return (False)
        End Try
    End Function

    Public Shared Function DataRecords_Read_Bin(ByVal Filename As String, ByRef objclsContactsAll As clsContactsAll) As Boolean
        Dim lboolSuccess As Boolean = True
        Try
            Dim myFileInfo As System.IO.FileStream = New System.IO.FileStream(Filename, FileMode.Open, FileAccess.Read)
            Dim objType As System.Type
            Dim ser As MySerializer
            ser = New MySerializer()
            ' The list's runtime type is read from the object the caller passed in, so
            ' objclsContactsAll and its list must already exist; Nothing here raises an exception
            ' that the outer Catch turns into False.
            objType = objclsContactsAll.m_aryLiContactsAll.GetType
            Try
                ' The list held by the caller's object is handed to MySerializer as the target,
                ' together with its type.
                ser.Deserialize(myFileInfo, objclsContactsAll.m_aryLiContactsAll, objType)
            Catch ex As Exception
                clsContactSettings.objclsLog.WriteLog("DataRecords_Read_Bin " & Filename & " " & ex.Message)
                lboolSuccess = False
            End Try
            myFileInfo.Close()
            Return (lboolSuccess)
        Catch exp As Exception
            clsContactSettings.objclsLog.WriteLog("DataRecords_Read_Bin " & Filename & " " & exp.Message)
            Return (False)
        End Try
    End Function

End Class
