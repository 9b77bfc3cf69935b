Imports System.Reflection
Imports CalroVel.clsDataRecordsMainManager

''' <summary>The contact records, their store, the XML and binary files and the autosave.</summary>
Public Class StoreTests

    ''' <summary>A contact with every field set: each text field holds its own name.</summary>
    Private Shared Function FullContact(ByVal intItemID As Integer) As clsDataRecordContact
        ' Every String field from index 1 to FieldMaxIndex - 1 holds its field code followed by
        ' the ItemID, for example a first name of "FirstName2" for ItemID 2. The two dates are set
        ' explicitly.
        Dim objContact As New clsDataRecordContact With {.ItemID = intItemID, .Birthday = #3/5/1980#, .Anniversary = #6/30/2005#}
        For i As Integer = 1 To FieldMaxIndex - 1
            If FieldType(i) = "String" Then clsDataRecordContactHelper.SetField(objContact, FieldCode(i), FieldCode(i) & intItemID)
        Next
        Return objContact
    End Function

    ''' <summary>A file's path in a new, empty folder.</summary>
    Private Shared Function NewFile(ByVal strName As String) As String
        Dim strFolder As String = NewFolders()
        ' NewFolders only returns the root path, so the folder must be created before a file can
        ' go into it.
        Directory.CreateDirectory(strFolder)
        Return Path.Combine(strFolder, strName)
    End Function

    Private Shared Sub AssertSameContacts(ByVal lstExpected As List(Of clsDataRecordContact), ByVal lstActual As List(Of clsDataRecordContact))
        Assert.Equal(lstExpected.Count, lstActual.Count)
        For i As Integer = 0 To lstExpected.Count - 1
            ' Every public property, ItemID included, is compared by reflection, so a field the
            ' save or load drops makes the test fail.
            For Each objProperty As PropertyInfo In GetType(clsDataRecordContact).GetProperties
                Assert.Equal(objProperty.GetValue(lstExpected(i), Nothing), objProperty.GetValue(lstActual(i), Nothing))
            Next
        Next
    End Sub

    <Fact>
    Public Sub AutoSaveRoundTripKeepsEveryField()
        NewFolders()
        TheContactsAll = New clsContactsAll
        ' The third record has only an ItemID, to check that unset fields survive the round trip
        ' too.
        TheContactsAll.m_aryLiContactsAll.AddRange({FullContact(1), FullContact(2), New clsDataRecordContact With {.ItemID = 7}})
        ' The copy keeps the original objects so they can be compared with the records the reload
        ' puts in the store.
        Dim lstSaved As New List(Of clsDataRecordContact)(TheContactsAll.m_aryLiContactsAll)
        Assert.True(MakeAutoSaveContactsData(False))
        Init_clsDataRecordsMainManager()
        AssertSameContacts(lstSaved, TheContactsAll.m_aryLiContactsAll)
    End Sub

    <Fact>
    Public Sub NewContactOfTheWindowIsInTheAutoSaveFile()
        Dim objApp As clsAppContacts = StartApp()
        ' The contact goes through the edit dialog. Reloading the autosave file then shows that
        ' the window saved it, with FileAs derived as "Smith, Ann" and ItemID 1.
        EnterContact(objApp, True, "FirstName", "Ann", "LastName", "Smith", "Birthday", #3/5/1980#.ToShortDateString)
        Init_clsDataRecordsMainManager()
        Dim objContact As clsDataRecordContact = TheContactsAll.m_aryLiContactsAll.Single
        Assert.Equal({"Ann", "Smith", "Smith, Ann"}, {objContact.FirstName, objContact.LastName, objContact.FileAs})
        Assert.Equal(#3/5/1980#, objContact.Birthday)
        Assert.Equal(1, objContact.ItemID)
    End Sub

    <Fact>
    Public Sub DamagedAutoSaveFallsBackToBackupThenToEmpty()
        NewFolders()
        TheContactsAll = New clsContactsAll
        TheContactsAll.m_aryLiContactsAll.Add(FullContact(1))
        MakeAutoSaveContactsData(False)
        TheContactsAll.m_aryLiContactsAll.Add(FullContact(2))
        ' The second save keeps the first one as backup. Overwriting the main file with three
        ' bytes makes the reload fall back to that backup, which holds only contact 1.
        MakeAutoSaveContactsData(False)
        File.WriteAllBytes(AutoSaveFileName, {&HFF, &HFF, &HFF})
        Init_clsDataRecordsMainManager()
        Assert.Equal(1, TheContactsAll.m_aryLiContactsAll.Single.ItemID)
        ' Without a backup, the damaged main file gives an empty store instead of an error.
        File.Delete(AutoSaveBakFileName)
        Init_clsDataRecordsMainManager()
        Assert.Empty(TheContactsAll.m_aryLiContactsAll)
    End Sub

    <Fact>
    Public Sub MySerializerLeavesOutNullKeepsEmptyAndSkipsUnknownSlots()
        Dim strFile As String = NewFile("contacts.bin")
        Dim objWritten As New clsContactsAll
        objWritten.m_aryLiContactsAll.Add(New clsDataRecordContact With {.ItemID = 3, .FirstName = ""})
        clsDataRecordsStoreManager.DataRecords_Write_Bin(strFile, objWritten)
        Dim objRead As New clsContactsAll
        clsDataRecordsStoreManager.DataRecords_Read_Bin(strFile, objRead)
        ' An empty FirstName stays empty, a LastName never set stays Nothing, and an unset
        ' Birthday stays the default date.
        Assert.Equal("", objRead.m_aryLiContactsAll.Single.FirstName)
        Assert.Null(objRead.m_aryLiContactsAll.Single.LastName)
        Assert.Equal(New Date, objRead.m_aryLiContactsAll.Single.Birthday)
        ' One record: an unknown slot 99 ("x"), then slot 24 (FirstName) "Ann".
        File.WriteAllBytes(strFile, {&HA, 10, &H9A, &H6, 1, AscW("x"), &HC2, &H1, 3, AscW("A"), AscW("n"), AscW("n")})
        objRead = New clsContactsAll
        ' The read still succeeds with the unknown slot skipped, and the known field after it is
        ' read.
        Assert.True(clsDataRecordsStoreManager.DataRecords_Read_Bin(strFile, objRead))
        Assert.Equal("Ann", objRead.m_aryLiContactsAll.Single.FirstName)
    End Sub

End Class
