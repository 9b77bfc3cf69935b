Imports System.IO

''' <summary>
''' All contacts of the program, the current one among them, and the autosave file that keeps them
''' from one start to the next.
''' </summary>
Public Class clsDataRecordsMainManager

    ''' <summary>The root of a contacts file: the list of all contacts.</summary>
    Public Class clsContactsAll
        Public m_aryLiContactsAll As New List(Of clsDataRecordContact)
    End Class

    Public Shared TheContactsAll As New clsContactsAll

    ''' <summary>The current contact, and its 1-based position in the presenter's sorted list.</summary>
    Public Shared TheContact As clsDataRecordContact
    Public Shared DBIndex As Integer

    Private Shared ReadOnly Property AutoSaveFolder As String
        Get
            Return Path.Combine(Pronto.Strings.Pathes.User, clsContactDefines.C_FOLDERNAME__AUTOSAVE_DEFAULT)
        End Get
    End Property

    Public Shared ReadOnly Property AutoSaveFileName As String
        Get
            Return Path.Combine(AutoSaveFolder, clsContactDefines.C_FILENAME__AUTOSAVE_DEFAULT & clsContactDefines.C_FILENAME_TYP_BIN)
        End Get
    End Property

    Public Shared ReadOnly Property AutoSaveBakFileName As String
        Get
            Return Path.Combine(AutoSaveFolder, clsContactDefines.C_FILENAME__AUTOSAVE_BAK_DEFAULT & clsContactDefines.C_FILENAME_TYP_BIN)
        End Get
    End Property

    ''' <summary>Loads all contacts from the autosave file, else from its backup, else starts empty.</summary>
    Public Shared Sub Init_clsDataRecordsMainManager()
        TheContact = Nothing
        DBIndex = 0
        For Each strFileName As String In {AutoSaveFileName, AutoSaveBakFileName}
            TheContactsAll = New clsContactsAll
            If File.Exists(strFileName) AndAlso clsDataRecordsStoreManager.DataRecords_Read_Bin(strFileName, TheContactsAll) Then Exit Sub
        Next
        TheContactsAll = New clsContactsAll
    End Sub

    ''' <summary>
    ''' Writes all contacts to the autosave file. Unless boWithoutBackup, the previous file is kept
    ''' as the backup first.
    ''' </summary>
    Public Shared Function MakeAutoSaveContactsData(ByVal boWithoutBackup As Boolean) As Boolean
        Directory.CreateDirectory(AutoSaveFolder)
        If Not boWithoutBackup AndAlso File.Exists(AutoSaveFileName) Then File.Copy(AutoSaveFileName, AutoSaveBakFileName, True)
        Return clsDataRecordsStoreManager.DataRecords_Write_Bin(AutoSaveFileName, TheContactsAll)
    End Function

    Public Shared Function IsTheContactNothing() As Boolean
        Return TheContact Is Nothing
    End Function

    Public Shared ReadOnly Property ItemId As Integer
        Get
            Return TheContact.ItemID
        End Get
    End Property

    Public Shared Function TheContactWithItemID(ByVal intItemID As Integer) As clsDataRecordContact
        For Each objContact As clsDataRecordContact In TheContactsAll.m_aryLiContactsAll
            If objContact.ItemID = intItemID Then Return objContact
        Next
        Return Nothing
    End Function

    ''' <summary>Adds an empty contact with a new ItemID (the highest so far + 1).</summary>
    Public Shared Function AddContact() As clsDataRecordContact
        Dim objContact As New clsDataRecordContact
        objContact.ItemID = NextItemID()
        TheContactsAll.m_aryLiContactsAll.Add(objContact)
        Return objContact
    End Function

    Public Shared Sub DeleteContact(ByVal objContact As clsDataRecordContact)
        TheContactsAll.m_aryLiContactsAll.Remove(objContact)
        If TheContact Is objContact Then TheContact = Nothing
    End Sub

    ''' <summary>
    ''' Puts the read contacts in place of all contacts, or adds them; they get new ItemIDs so that
    ''' none collides with another.
    ''' </summary>
    Public Shared Sub TakeContacts(ByVal objclsContactsAll As clsContactsAll, ByVal boReplace As Boolean)
        TheContact = Nothing
        If boReplace Then TheContactsAll = New clsContactsAll
        For Each objContact As clsDataRecordContact In objclsContactsAll.m_aryLiContactsAll
            objContact.ItemID = NextItemID()
            TheContactsAll.m_aryLiContactsAll.Add(objContact)
        Next
    End Sub

    Private Shared Function NextItemID() As Integer
        Dim intMax As Integer = 0
        For Each objContact As clsDataRecordContact In TheContactsAll.m_aryLiContactsAll
            intMax = Math.Max(intMax, objContact.ItemID)
        Next
        Return intMax + 1
    End Function

End Class
