''' <summary>Saving, writing, reading, importing and exporting contacts through the window's commands.</summary>
Public Class FileExchangeTests

    Private Shared Function AppWithContacts() As clsAppContacts
        Dim objApp As clsAppContacts = StartApp()
        ' The note holds a semicolon, a comma and a line break so the vCard test can check their
        ' escaping. The birthday is typed in the current culture's short date form.
        EnterContact(objApp, True, "FirstName", "Ann", "LastName", "Smith", "HomeTelephoneNumber", "111", "Birthday", #3/5/1980#.ToShortDateString, "Body", "a; b, c" & vbCrLf & "d")
        EnterContact(objApp, True, "FirstName", "Bob", "LastName", "Jones", "CompanyName", "Acme", "Email1Address", "bob@example.org", "HomeAddressCity", "Bern")
        Click(objApp, objApp.MenuNBFirstRec)
        Return objApp
    End Function

    Private Shared Function StorageCard(ByVal strName As String) As String
        ' All files of these tests live under the storage card folder taken from
        ' Pronto.Strings.Pathes.
        Return Path.Combine(Pronto.Strings.Pathes.StorageCard, strName)
    End Function

    ''' <summary>Confirms the report window and returns its text.</summary>
    Private Shared Function Report(ByVal objApp As clsAppContacts) As String
        ' The text is read before the report is dismissed, then Pump lets the window go on.
        Dim objReport As frmMessageBox = OpenForm(Of frmMessageBox)()
        Dim strText As String = objReport.txtName.Text
        objReport.btnOK.PerformClick()
        Pump(objApp)
        Return strText
    End Function

    Private Shared Function Contacts() As List(Of clsDataRecordContact)
        ' Tests read the contacts through the manager's list anew after each command.
        Return clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll
    End Function

    <Fact>
    Public Sub SaveDatabaseAsVCardAndXMLWithOverwrite()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' Type 0 saves a vCard file and type 1 an XML file. The second XML save meets the existing
        ' file, so the overwrite question appears and is answered Yes.
        For Each intFileTyp As Integer In {0, 1, 1}
            Click(objApp, objApp.MI_SaveContactDatabase)
            Dim objSave As frmSaveContactDatabaseAs = OpenForm(Of frmSaveContactDatabaseAs)()
            objSave.LB_FileTyp.SelectedIndex = intFileTyp
            ' Existence is checked before OK, because the save itself creates the file.
            Dim boExists As Boolean = File.Exists(StorageCard("Pronto_Contacts.xml"))
            objSave.BT_OK.PerformClick()
            If boExists Then AnswerMsgBox(objApp, "Yes")
            Pump(objApp)
            Assert.Contains("2 contacts were written.", Report(objApp))
        Next
        Dim strVCF As String = File.ReadAllText(StorageCard("Pronto_Contacts.vcf"))
        ' The name property lists the last name, then the first name, keeping the empty name parts
        ' as separators.
        Assert.Contains("N:Smith;Ann;;;" & vbCrLf, strVCF)
        ' The note's semicolon, comma and line break come out escaped as backslash sequences.
        Assert.Contains("NOTE:a\; b\, c\nd", strVCF)
        Dim objRead As New clsDataRecordsMainManager.clsContactsAll
        ' Reading back into a fresh container checks the XML file on its own, apart from the
        ' contacts in memory. The order is kept and the birthday returns as the same date.
        Assert.True(clsDataRecordsStoreManager.DataRecords_Read_XML(StorageCard("Pronto_Contacts.xml"), objRead))
        Assert.Equal("Bern", objRead.m_aryLiContactsAll(1).HomeAddressCity)
        Assert.Equal(#3/5/1980#, objRead.m_aryLiContactsAll(0).Birthday)
        Assert.DoesNotContain("Intern", File.ReadAllText(StorageCard("Pronto_Contacts.xml")))
    End Sub

    <Fact>
    Public Sub WriteAndReadBinaryAndXMLFilesReplacingAndAdding()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' Type 0 writes the binary file and type 1 the XML file; the second XML write confirms the
        ' overwrite.
        For Each intFileTyp As Integer In {0, 1, 1}
            Click(objApp, objApp.MenuWriteContactDataInXMLFile)
            Dim objFile As frmWriteContactDataInXMLFile = OpenForm(Of frmWriteContactDataInXMLFile)()
            objFile.LB_FileTyp.SelectedIndex = intFileTyp
            Dim boExists As Boolean = File.Exists(StorageCard("Pronto_Contacts.xml"))
            objFile.BT_OK.PerformClick()
            If boExists Then AnswerMsgBox(objApp, "Yes")
            Pump(objApp)
            Assert.Contains("The file was written in", Report(objApp))
        Next
        Assert.True(File.Exists(StorageCard("Pronto_Contacts.bin")))
        ' Each entry lists the answers given after a read. Yes at the first question replaces the
        ' contacts, leaving 2. No then Yes adds the 2 read ones, giving 4. No twice leaves the 4
        ' as they are. Only the first entry reads the binary file.
        For Each strAnswers As String In {"Yes", "No Yes", "No No"}
            Click(objApp, objApp.MenuReadContactDataInXMLFile)
            Dim objFile As frmWriteContactDataInXMLFile = OpenForm(Of frmWriteContactDataInXMLFile)()
            objFile.LB_FileTyp.SelectedIndex = If(strAnswers = "Yes", 0, 1)
            objFile.BT_OK.PerformClick()
            Pump(objApp)
            ' The read count appears in the question box itself, so it is checked before the
            ' answers are given.
            Assert.Contains("2 contacts have been read.", OpenForm(Of Pronto.StandardDialogs.MsgBox).Controls.OfType(Of Label).Single.Text)
            For Each strAnswer As String In strAnswers.Split(" "c)
                AnswerMsgBox(objApp, strAnswer)
            Next
            Assert.Equal(If(strAnswers = "Yes", 2, 4), Contacts.Count)
        Next
        ' The added copies follow the originals, and the item IDs run 1 to 4, so the copies
        ' received new IDs.
        Assert.Equal({"Ann", "Bob", "Ann", "Bob"}, Contacts.Select(Function(c) c.FirstName))
        Assert.Equal({1, 2, 3, 4}, Contacts.Select(Function(c) c.ItemID))
        ' Re-initialising the manager still finds 4 contacts, so the added ones were stored and
        ' not only held in memory.
        clsDataRecordsMainManager.Init_clsDataRecordsMainManager()
        Assert.Equal(4, Contacts.Count)
        ' A truncated XML file produces a report of 0 contacts read with no question, and the list
        ' keeps its 4 contacts.
        File.WriteAllText(StorageCard("Pronto_Contacts.xml"), "<clsContactsAll><broken")
        Click(objApp, objApp.MenuReadContactDataInXMLFile)
        OpenForm(Of frmWriteContactDataInXMLFile)().LB_FileTyp.SelectedIndex = 1
        OpenForm(Of frmWriteContactDataInXMLFile)().BT_OK.PerformClick()
        Pump(objApp)
        Assert.Equal("0 contacts have been read.", Report(objApp))
        Assert.Equal(4, Contacts.Count)
    End Sub

    <Fact>
    Public Sub CSVFileForASelectionAndFieldChoice()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' The second pass finds the CSV file written by the first and confirms overwriting it.
        For Each boExists As Boolean In {False, True}
            Click(objApp, objApp.MI_Export)
            Dim objExport As frmExport = OpenForm(Of frmExport)()
            ' Export type 2 leads on to the CSV dialog. Here selection 1 yields one contact, the
            ' current one, and field choice 1 gives the five columns seen in the header.
            objExport.LB_ExportTyp.SelectedIndex = 2
            objExport.BT_OK.PerformClick()
            Pump(objApp)
            Dim objCSV As frmWriteContactDataInCSVFile = OpenForm(Of frmWriteContactDataInCSVFile)()
            objCSV.LB_ContactSelection.SelectedIndex = 1
            objCSV.LB_ContactDataFields.SelectedIndex = 1
            objCSV.BT_OK.PerformClick()
            If boExists Then AnswerMsgBox(objApp, "Yes")
            Pump(objApp)
            Assert.Contains("1 contacts were written.", Report(objApp))
        Next
        ' After two passes the file holds just a header and one row, so the overwrite replaced the
        ' file rather than appending to it. Empty fields stay as empty columns.
        Assert.Equal({"FirstName,LastName,HomeTelephoneNumber,HomeAddressCity,HomeAddressStreet", "Bob,Jones,,Bern,"}, File.ReadAllLines(StorageCard("Pronto_Contacts.csv")))
    End Sub

    <Fact>
    Public Sub ExportAndImportVCardsRoundTrip()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' A copy of the list taken before the exports, to compare the imported contacts against.
        Dim lstBefore As List(Of clsDataRecordContact) = Contacts.ToList
        ' After both export types the Contact folder holds 3 vCard files: the joint file plus one
        ' per contact.
        For Each intExportTyp As Integer In {0, 1}
            Click(objApp, objApp.MI_Export)
            Dim objExport As frmExport = OpenForm(Of frmExport)()
            objExport.LB_ExportTyp.SelectedIndex = intExportTyp
            objExport.BT_OK.PerformClick()
            Pump(objApp)
            Assert.Contains("2 contacts were written.", Report(objApp))
        Next
        Assert.Equal(3, Directory.GetFiles(StorageCard("Contact"), "*.vcf").Length)
        ' The single-file import replaces the contacts with the 2 it reads. The folder import then
        ' reads all 3 files, 2 + 1 + 1 = 4 contacts, and adds them, for 2 + 4 = 6.
        For Each intImportTyp As Integer In {0, 1}
            Click(objApp, objApp.MI_Import)
            Dim objImport As frmImport = OpenForm(Of frmImport)()
            objImport.LB_ImportTyp.SelectedIndex = intImportTyp
            objImport.TB_Path.Text = StorageCard(If(intImportTyp = 0, "Contact/Pronto_Contacts.vcf", "Contact"))
            objImport.CB_Replace.Checked = intImportTyp = 0
            objImport.BT_OK.PerformClick()
            Pump(objApp)
            Assert.Contains(If(intImportTyp = 0, "2", "4") & " contacts have been read.", Report(objApp))
        Next
        Assert.Equal(6, Contacts.Count)
        For i As Integer = 0 To 1
            Dim objBefore As clsDataRecordContact = lstBefore(i)
            ' Every property except the item IDs must match the contacts from before the round
            ' trip, in the same order.
            For Each objProperty As Reflection.PropertyInfo In GetType(clsDataRecordContact).GetProperties.Where(Function(p) Not p.Name.StartsWith("ItemID"))
                Assert.Equal(objProperty.GetValue(objBefore, Nothing), objProperty.GetValue(Contacts(i), Nothing))
            Next
        Next
    End Sub

    ''' <summary>Starts an import of the type from the path, as the user's OK on the dialog.</summary>
    Private Shared Sub Import(ByVal objApp As clsAppContacts, ByVal intImportTyp As Integer, ByVal strPath As String)
        ' The replace box is left as the dialog sets it.
        Click(objApp, objApp.MI_Import)
        Dim objImport As frmImport = OpenForm(Of frmImport)()
        objImport.LB_ImportTyp.SelectedIndex = intImportTyp
        objImport.TB_Path.Text = strPath
        objImport.BT_OK.PerformClick()
        Pump(objApp)
    End Sub

    <Fact>
    Public Sub FolderImportMapsTypedAndUntypedProperties()
        Dim objApp As clsAppContacts = StartApp()
        Directory.CreateDirectory(StorageCard("in"))
        ' Telephone lines map by type: work to business, cell to mobile, a bare TEL to home, and a
        ' voice-only type to the second home number. The second card has only a formatted name.
        File.WriteAllText(StorageCard("in/two.VCF"), "BEGIN:VCARD" & vbCrLf & "TEL;TYPE=work,voice:22" & vbCrLf & "TEL;CELL:33" & vbCrLf & "TEL:44" & vbCrLf &
                          "TEL;TYPE=VOICE:55" & vbCrLf & "EMAIL:a@b.example" & vbCrLf & "BDAY:1970-01-02" & vbCrLf & "END:VCARD" & vbCrLf &
                          "BEGIN:VCARD" & vbCrLf & "FN:Only Name" & vbCrLf & "END:VCARD" & vbCrLf)
        ' A .vcf file without a card adds nothing, while the upper-case .VCF extension is still
        ' picked up, so the total is 2.
        File.WriteAllText(StorageCard("in/none.vcf"), "no vCard here")
        Import(objApp, 1, StorageCard("in"))
        Assert.Contains("2 contacts have been read.", Report(objApp))
        Dim objFirst As clsDataRecordContact = Contacts(0)
        Assert.Equal({"22", "33", "44", "55", "a@b.example"}, {objFirst.BusinessTelephoneNumber, objFirst.MobileTelephoneNumber, objFirst.HomeTelephoneNumber, objFirst.Home2TelephoneNumber, objFirst.Email1Address})
        ' The ISO birthday is parsed as a date, and the formatted name becomes FileAs.
        Assert.Equal(#1/2/1970#, objFirst.Birthday)
        Assert.Equal("Only Name", Contacts(1).FileAs)
    End Sub

    <Fact>
    Public Sub ImportOfNothingLeavesTheContacts()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' The auto-save file is captured first, to prove afterwards that none of the failed
        ' imports rewrote it.
        Dim aryAutoSave() As Byte = File.ReadAllBytes(clsDataRecordsMainManager.AutoSaveFileName)
        ' The single-file import given a folder and the folder import given a missing folder each
        ' end in a message box answered OK. An empty folder reads 0 contacts.
        Import(objApp, 0, StorageCard("Contact"))
        AnswerMsgBox(objApp, "OK")
        Import(objApp, 1, StorageCard("missing"))
        AnswerMsgBox(objApp, "OK")
        Directory.CreateDirectory(StorageCard("empty"))
        Import(objApp, 1, StorageCard("empty"))
        Assert.Contains("0 contacts have been read.", Report(objApp))
        Assert.Equal(2, Contacts.Count)
        Assert.Equal(aryAutoSave, File.ReadAllBytes(clsDataRecordsMainManager.AutoSaveFileName))
    End Sub

    <Fact>
    Public Sub ExportWithABareFileNameOrNoPathKeepsRunning()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' Output is captured before the exports, since the error for the empty path is written
        ' there.
        Dim objOutput As StringWriter = CaptureOutput()
        For Each intExportTyp As Integer In {0, 1}
            Click(objApp, objApp.MI_Export)
            Dim objExport As frmExport = OpenForm(Of frmExport)()
            objExport.LB_ExportTyp.SelectedIndex = intExportTyp
            ' The vCard export gets a file name without a folder, and the per-contact export gets
            ' an empty path.
            objExport.TB_Path.Text = If(intExportTyp = 0, "mylist.vcf", "")
            objExport.BT_OK.PerformClick()
            Pump(objApp)
        Next
        ' The report is read only after both exports, so the window kept running past the first
        ' failure.
        Assert.Contains("An error occurred while file writing mylist.vcf", Report(objApp))
        Assert.Contains("message: Please specify a file name.", objOutput.ToString)
    End Sub

End Class
