Imports System.IO
Imports Pronto.StandardDialogs
Imports ProntoVCard

Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

    ''' <summary>Contacts read from a file, kept while the user is asked whether they replace the database's.</summary>
    Private m_objContactsRead As clsDataRecordsMainManager.clsContactsAll

    ''' <summary>
    ''' Holds the report window that is currently shown. Each report creates a new instance here,
    ''' and because the field is declared WithEvents, its Done event is then handled by
    ''' MessageBox_Done.
    ''' </summary>
    Private WithEvents objfrmMessageBox As frmMessageBox

#Region "Reports"

    ''' <summary>Shows the lines of a report in frmMessageBox.</summary>
    Private Sub ShowReport(ByVal ParamArray aryLines() As String)
        ' The lines are joined with single spaces into one message, so each line passed in becomes
        ' a sentence of a single paragraph.
        objfrmMessageBox = New frmMessageBox(Strings.txt_ApplicationContacts, String.Join(" ", aryLines))
        ' Cleared before any child form or question is shown, as every dialog opener in this file
        ' does.
        ActivatedFromExtern = False
        objfrmMessageBox.Show()
    End Sub

    ''' <summary>
    ''' Closes the report that raised Done and brings the contacts window back in front of it.
    ''' </summary>
    Private Sub MessageBox_Done() Handles objfrmMessageBox.Done
        objfrmMessageBox.Close()
        Me.BringToFront()
    End Sub

    ''' <summary>The message with "$" replaced by the value.</summary>
    Private Function Dollar(ByVal strMessage As String, ByVal Value As Object) As String
        ' The result relies on ReplaceDollar changing the local strMessage, because that local
        ' copy is what is returned. The caller's string is passed ByVal and stays unchanged. A
        ' Value of Nothing throws on ToString.
        ReplaceDollar(strMessage, Value.ToString)
        Return strMessage
    End Function

    Private Sub ReportWritten(ByVal boWritten As Boolean, ByVal strTarget As String, ByVal intCount As Integer, ByVal strWrittenMessage As String)
        ' On success the report has two parts: the contact count, and the given message with the
        ' target in it. For example, 3 contacts written to a file give the count 3 followed by the
        ' written message naming the file. On failure only the failing target is reported, and
        ' strWrittenMessage and intCount are not used.
        If boWritten Then
            ShowReport(Dollar(Strings.MsgBoxWritten_CountContacts, intCount), Dollar(strWrittenMessage, strTarget))
        Else
            ShowReport(Dollar(Strings.MsgBoxFile_FileWritingFailed, strTarget))
        End If
    End Sub

    Private Sub AutoSaveAtDataChanged()
        ' Auto-saves only when this user setting is non-zero, so a zero setting leaves the change
        ' unsaved until some other save.
        If clsXMLContactUser.SettingContactUserSettingsGeneral.SaveAutoSaveBinContactsDataRecordFileAtDataChanged <> 0 Then
            clsDataRecordsMainManager.MakeAutoSaveContactsData(False)
        End If
    End Sub

    ''' <summary>The read contacts replace the database's or are added; the list is prepared again.</summary>
    Private Sub TakeReadContacts(ByVal boReplace As Boolean)
        ' The order matters. The contacts are taken first, then the list is redrawn, and only then
        ' is the auto-save run, so both the list and the saved data include the taken contacts.
        clsDataRecordsMainManager.TakeContacts(m_objContactsRead, boReplace)
        UpdateList_ShowAct()
        AutoSaveAtDataChanged()
    End Sub

#End Region

#Region "Save contact database as"

    Private Sub DoSaveContactDatabaseDialog()
        ActivatedFromExtern = False
        objfrmSaveContactDatabaseAs.Start_frmSaveContactDatabaseAs(True)
        objfrmSaveContactDatabaseAs.Show()
        objfrmSaveContactDatabaseAs.BringToFront()
    End Sub

    Private Sub SaveContactDatabaseAs_Done(ByVal result As DialogResult, ByVal strFileNameAndPath As String, ByVal boWriteXMLFile As Boolean) Handles objfrmSaveContactDatabaseAs.Done_SaveContactDatabaseAs
        ' Brought to front even when the dialog was cancelled.
        Me.BringToFront()
        If result <> DialogResult.OK Then Exit Sub
        ' This is the database's own live list, so its count is the number reported for either
        ' file type.
        Dim lstContacts As List(Of clsDataRecordContact) = clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll
        Dim boWritten As Boolean
        ' A name ending in the vCard extension is written as vCards; any other extension is
        ' written as XML.
        If IsFileTyp(strFileNameAndPath, clsContactDefines.C_FILENAME_TYP_VCF) Then
            boWritten = WriteVCardFile(strFileNameAndPath, lstContacts)
        Else
            boWritten = clsDataRecordsStoreManager.DataRecords_Write_XML(strFileNameAndPath, clsDataRecordsMainManager.TheContactsAll)
        End If
        ReportWritten(boWritten, strFileNameAndPath, lstContacts.Count, Strings.MsgBoxFile_Written)
    End Sub

    Private Shared Function IsFileTyp(ByVal strFileNameAndPath As String, ByVal strFileTyp As String) As Boolean
        ' The suffix test ignores letter case, so a type given in lower case also matches a name
        ' ending in the same letters in upper case.
        Return strFileNameAndPath.EndsWith(strFileTyp, StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

#Region "XML and binary files"

    Private Sub DoWriteContactDataInXMLFileDialog()
        ShowContactDataInXMLFileDialog(True)
    End Sub

    Private Sub DoReadContactDataInXMLFileDialog()
        ShowContactDataInXMLFileDialog(False)
    End Sub

    Private Sub ShowContactDataInXMLFileDialog(ByVal boWriteXMLFile As Boolean)
        ActivatedFromExtern = False
        objfrmWriteContactDataInXMLFile.Start_frmWriteContactDataInXMLFile(boWriteXMLFile)
        objfrmWriteContactDataInXMLFile.Show()
        objfrmWriteContactDataInXMLFile.BringToFront()
    End Sub

    Private Sub WriteContactDataInXMLFile_Done(ByVal result As DialogResult, ByVal strFileNameAndPath As String, ByVal boWriteXMLFile As Boolean) Handles objfrmWriteContactDataInXMLFile.Done_WriteContactDataInXMLFile
        Me.BringToFront()
        ' Nothing is read or written here. The path is kept in a field, and a command is queued,
        ' which later runs DoWriteContactDataInXMLFile or DoReadContactDataInXMLFile, and those
        ' read the path back from the field.
        If result = DialogResult.OK Then
            m_ReadOrWriteContactDataInXMLFile_FileNameAndPath = strFileNameAndPath
            AddCommand(If(boWriteXMLFile, "MakeWriteContactDataInFile", "MakeReadContactDataFromFile"))
        End If
    End Sub

    Private Sub DoWriteContactDataInXMLFile()
        Dim strFile As String = m_ReadOrWriteContactDataInXMLFile_FileNameAndPath
        ' The start time is taken before the write, so the reported duration covers only the write
        ' itself.
        Dim datStart As Date = Now
        Dim boWritten As Boolean
        ' Binary format is chosen only for the binary extension; every other name, whatever its
        ' extension, gets XML.
        If IsFileTyp(strFile, clsContactDefines.C_FILENAME_TYP_BIN) Then
            boWritten = clsDataRecordsStoreManager.DataRecords_Write_Bin(strFile, clsDataRecordsMainManager.TheContactsAll)
        Else
            boWritten = clsDataRecordsStoreManager.DataRecords_Write_XML(strFile, clsDataRecordsMainManager.TheContactsAll)
        End If
        If boWritten Then
            ' The duration is shown in seconds to one decimal place, so a write of 1.26 s is
            ' reported as 1.3.
            ShowReport(Dollar(Strings.MsgBoxFile_Written, strFile), Dollar(Strings.MsgBoxFile_WriteDuration, (Now - datStart).TotalSeconds.ToString("0.0")))
        Else
            ShowReport(Dollar(Strings.MsgBoxFile_FileWritingFailed, strFile))
        End If
    End Sub

    ''' <summary>
    ''' Reads the file and asks whether its contacts replace the database's, else whether they are
    ''' added. A file that can't be read only reports that no contacts were read.
    ''' </summary>
    Private Sub DoReadContactDataInXMLFile()
        Dim strFile As String = m_ReadOrWriteContactDataInXMLFile_FileNameAndPath
        Dim datStart As Date = Now
        Dim boRead As Boolean
        ' A new container is made for each read, so contacts from an earlier read or import are
        ' dropped before this file is read.
        m_objContactsRead = New clsDataRecordsMainManager.clsContactsAll
        If IsFileTyp(strFile, clsContactDefines.C_FILENAME_TYP_BIN) Then
            boRead = clsDataRecordsStoreManager.DataRecords_Read_Bin(strFile, m_objContactsRead)
        Else
            boRead = clsDataRecordsStoreManager.DataRecords_Read_XML(strFile, m_objContactsRead)
        End If
        If Not boRead Then
            ' A failed read is reported as zero contacts read and ends here, without asking any
            ' question.
            ShowReport(Dollar(Strings.MsgBoxRead_CountContacts, 0))
            Exit Sub
        End If
        ActivatedFromExtern = False
        ' The question shows the file, the number of contacts read, the number now in the database
        ' and the read time. ReplaceContacts_done receives the answer, so the contacts stay in
        ' m_objContactsRead until then.
        MsgBox.Show(String.Join(" ", Dollar(Strings.MsgBoxFile_Read, strFile), Dollar(Strings.MsgBoxRead_CountContacts, m_objContactsRead.m_aryLiContactsAll.Count),
                                Dollar(Strings.MsgBoxFile_ContactsInDatabase, clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll.Count),
                                Dollar(Strings.MsgBoxFile_ReadDuration, (Now - datStart).TotalSeconds.ToString("0.0")), Strings.MsgBoxFile_ReplaceContactsInDatabaseWithReadContacts),
                    MsgBox.enButtons.YesNo, MsgBox.enDefaultBt.vbDefaultButton1, AddressOf ReplaceContacts_done)
    End Sub

    Private Sub ReplaceContacts_done(ByVal result As DialogResult)
        ' Yes replaces the database's contacts. Any other answer leads to the second question,
        ' about adding them instead.
        If result = DialogResult.Yes Then
            TakeReadContacts(True)
        Else
            MsgBox.Show(Strings.MsgBoxFile_AddReadContactsToContactsInDatabase, MsgBox.enButtons.YesNo, MsgBox.enDefaultBt.vbDefaultButton1, AddressOf AddContacts_done)
        End If
    End Sub

    Private Sub AddContacts_done(ByVal result As DialogResult)
        ' The contacts are added only on Yes. The window comes to front whatever the answer.
        If result = DialogResult.Yes Then TakeReadContacts(False)
        Me.BringToFront()
    End Sub

#End Region

#Region "CSV file"

    Private Sub DoWriteContactDataInCSVFileDialog()
        ActivatedFromExtern = False
        ' The dialog starts from the text now in the list filter.
        objfrmWriteContactDataInCSVFile.Start_frmWriteContactDataInCSVFile(txtFilter_Text)
        objfrmWriteContactDataInCSVFile.Show()
        objfrmWriteContactDataInCSVFile.BringToFront()
    End Sub

    Private Sub WriteContactDataInCSVFile_Done(ByVal result As DialogResult, ByVal strContactSelectionTypPara As String, ByVal strContactDataFieldsTypPara As String, ByVal strFileNameAndPath As String) Handles objfrmWriteContactDataInCSVFile.Done
        Me.BringToFront()
        ' The selection type, field set and path are stored for the queued CSV command, which
        ' reads them back in DoWriteContactDataInCSVFile.
        If result = DialogResult.OK Then
            m_WriteContactDataInCSVFile_ContactSelectionTyp = strContactSelectionTypPara
            m_WriteContactDataInCSVFile_ContactDataFieldsTyp = strContactDataFieldsTypPara
            m_WriteContactDataInCSVFile_FileNameAndPath = strFileNameAndPath
            AddCommand("MakeWriteContactDataInCSVFile")
        End If
    End Sub

    Private Sub DoWriteContactDataInCSVFile()
        Dim intContactsWritten As Integer
        Try
            ' Whatever is in intContactsWritten after this call is the count that gets reported.
            ContactPresenter.WriteContactDataInCSVFileHelper(m_WriteContactDataInCSVFile_ContactSelectionTyp, m_WriteContactDataInCSVFile_ContactDataFieldsTyp, m_WriteContactDataInCSVFile_FileNameAndPath, intContactsWritten)
            ReportWritten(True, m_WriteContactDataInCSVFile_FileNameAndPath, intContactsWritten, Strings.MsgBoxFile_Written)
        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("DoWriteContactDataInCSVFile " & m_WriteContactDataInCSVFile_FileNameAndPath & " " & ex.Message)
            ReportWritten(False, m_WriteContactDataInCSVFile_FileNameAndPath, 0, "")
        End Try
    End Sub

#End Region

#Region "vCard import and export"

    Private Function WriteVCardFile(ByVal strFileNameAndPath As String, ByVal lstContacts As List(Of clsDataRecordContact)) As Boolean
        Try
            ' All contacts are converted before anything is written. A conversion exception
            ' therefore stops this call before vCardFile.Write runs, and it returns False.
            Dim lstCards As New List(Of vCard)
            For Each objContact As clsDataRecordContact In lstContacts
                lstCards.Add(clsContactVCard.ToVCard(objContact))
            Next
            vCardFile.Write(strFileNameAndPath, lstCards)
            ' True means only that no exception was raised; an empty contact list also reaches
            ' this line.
            Return True
        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("WriteVCardFile " & strFileNameAndPath & " " & ex.Message)
            Return False
        End Try
    End Function

    Private Sub DoMenuImportDialog()
        ActivatedFromExtern = False
        ' The dialog starts with the delete choice made last time.
        objfrmImport.Start_frmImport(m_ImportOrExportContactDataInFileOrFolder_Delete)
        objfrmImport.Show()
        objfrmImport.BringToFront()
    End Sub

    Private Sub Import_Done(ByVal result As DialogResult, ByVal enImportTyp As clsContactDefines.enImportExportTyp, ByVal strFileNameAndPath As String, ByVal boDelete As Boolean) Handles objfrmImport.Done
        Me.BringToFront()
        If result <> DialogResult.OK Then Exit Sub
        m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath = strFileNameAndPath
        m_ImportOrExportContactDataInFileOrFolder_Delete = boDelete
        ' Only the folder type leads to a folder import; every other import type is treated as a
        ' single vCard file.
        If enImportTyp = clsContactDefines.enImportExportTyp.ImportExportTyp_AllVCardFilesInFolder Then
            AddCommand("MakeImportAllVCardFilesInFolder")
        Else
            AddCommand("MakeImportVCardFileWithOneOrManyVCards")
        End If
    End Sub

    Private Sub DoImportVCardFileWithOneOrManyVCards()
        ' The single path is wrapped in an array, so one file and a whole folder go through the
        ' same import loop.
        ImportVCardFiles({m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath})
    End Sub

    Private Sub DoImportAllVCardFilesInFolder()
        Dim lstFiles As New List(Of String)
        Try
            ' GetFiles looks only at the folder itself, not its subfolders. Each name is
            ' upper-cased before the Like test against the pattern.
            For Each strFile As String In Directory.GetFiles(m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath)
                If Path.GetFileName(strFile).ToUpper Like clsContactDefines.C_VCARD_SEARCHPATTERN_FILE_EXT Then lstFiles.Add(strFile)
            Next
        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("DoImportAllVCardFilesInFolder " & m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath & " " & ex.Message)
        End Try
        ImportVCardFiles(lstFiles)
    End Sub

    Private Sub ImportVCardFiles(ByVal lstFiles As IEnumerable(Of String))
        m_objContactsRead = New clsDataRecordsMainManager.clsContactsAll
        For Each strFile As String In lstFiles
            ' Each file has its own Try, so one unreadable file is logged and skipped while the
            ' others are still read. Cards already added from that file before the exception stay
            ' in the list.
            Try
                For Each objCard As vCard In vCardFile.Read(strFile)
                    m_objContactsRead.m_aryLiContactsAll.Add(clsContactVCard.FromVCard(objCard))
                Next
            Catch ex As Exception
                clsContactSettings.objclsLog.WriteLog("ImportVCardFiles " & strFile & " " & ex.Message)
            End Try
        Next
        Dim intCount As Integer = m_objContactsRead.m_aryLiContactsAll.Count
        ' The read contacts are taken only when at least one was read. The delete choice decides
        ' the mode: True replaces the database's contacts, and False adds to them. The count is
        ' reported either way; for example, two files with 3 and 0 cards report 3.
        If intCount > 0 Then TakeReadContacts(m_ImportOrExportContactDataInFileOrFolder_Delete)
        ShowReport(Dollar(Strings.MsgBoxRead_CountContacts, intCount))
    End Sub

    Private Sub DoMenuExportDialog()
        ActivatedFromExtern = False
        objfrmExport.Start_frmExport()
        objfrmExport.Show()
        objfrmExport.BringToFront()
    End Sub

    Private Sub Export_Done(ByVal result As DialogResult, ByVal enExportTyp As clsContactDefines.enImportExportTyp, ByVal strContactSelectionTyp As String, ByVal strFileNameAndPath As String) Handles objfrmExport.Done
        Me.BringToFront()
        If result <> DialogResult.OK Then Exit Sub
        m_ImportOrExportContactDataInFileOrFolder_ContactSelectionTyp = strContactSelectionTyp
        m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath = strFileNameAndPath
        ' vCard exports are queued by their own command names. Every other export type queues the
        ' CSV menu command, which goes through the CSV dialog instead of writing at once.
        Select Case enExportTyp
            Case clsContactDefines.enImportExportTyp.ImportExportTyp_VCardFileWithOneOrManyVCards
                AddCommand("MakeExportVCardFileWithOneOrManyVCards")
            Case clsContactDefines.enImportExportTyp.ImportExportTyp_AllVCardFilesInFolder
                AddCommand("MakeExportAllVCardFilesInFolder")
            Case Else
                AddCommand("MenuWriteContactDataInCSVFile")
        End Select
    End Sub

    Private Sub DoExportVCardFileWithOneOrManyVCards()
        Dim strFile As String = m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath
        Dim lstContacts As List(Of clsDataRecordContact) = ContactPresenter.SelectedContacts(m_ImportOrExportContactDataInFileOrFolder_ContactSelectionTyp)
        Dim boWritten As Boolean
        Try
            ' Missing folders on the path are created first. If the path has no folder part, the
            ' call throws; this is logged, and boWritten stays False.
            Directory.CreateDirectory(Path.GetDirectoryName(strFile))
            boWritten = WriteVCardFile(strFile, lstContacts)
        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("DoExportVCardFileWithOneOrManyVCards " & strFile & " " & ex.Message)
        End Try
        ' The reported count is the size of the selection, taken before the write.
        ReportWritten(boWritten, strFile, lstContacts.Count, Strings.MsgBoxFile_Written)
    End Sub

    ''' <summary>One vCard file per contact, named by its ItemID and file-as text.</summary>
    Private Sub DoExportAllVCardFilesInFolder()
        Dim strFolder As String = m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath
        Dim lstContacts As List(Of clsDataRecordContact) = ContactPresenter.SelectedContacts(m_ImportOrExportContactDataInFileOrFolder_ContactSelectionTyp)
        Dim boWritten As Boolean = True
        Try
            Directory.CreateDirectory(strFolder)
            For Each objContact As clsDataRecordContact In lstContacts
                ' The name is the ItemID, then an underscore, then the file-as text with every
                ' character that is invalid in file names turned into an underscore. For example,
                ' ItemID 42 and file-as "Smith: John" give "42_Smith_ John". A file-as of Nothing
                ' gives "42_".
                Dim strName As String = objContact.ItemID & "_" & String.Join("_", If(objContact.FileAs, "").Split(Path.GetInvalidFileNameChars))
                Dim lstContact As New List(Of clsDataRecordContact)
                lstContact.Add(objContact)
                ' The non-short-circuit And lets every contact still be written after a failure,
                ' while any single failure makes the result False.
                boWritten = boWritten And WriteVCardFile(Path.Combine(strFolder, strName & clsContactDefines.C_FILENAME_TYP_VCF), lstContact)
            Next
        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("DoExportAllVCardFilesInFolder " & strFolder & " " & ex.Message)
            ' An exception here stops the remaining contacts from being written, and the whole
            ' folder is reported as failed.
            boWritten = False
        End Try
        ReportWritten(boWritten, strFolder, lstContacts.Count, Strings.MsgBoxFolder_Written)
    End Sub

#End Region

End Class
