Imports CalroVel.clsAppContacts
Imports CalroVel.clsDataRecordsMainManager

''' <summary>The presenter as the main window calls it: list, filter, sort, navigation, search, edit, CSV.</summary>
Public Class PresenterTests

    Private ReadOnly m_objPresenter As clsContactPresenter
    Private ReadOnly m_sbOutput As New StringWriter
    Private m_strBraille As String = ""
    Private m_strSpeech As String = ""

    ''' <summary>Four contacts (first, last name, company, birthday, phone) in the store; master mask "33,23".</summary>
    Public Sub New()
        ' NewFolders points the program's user and storage-card folders at a fresh temporary root
        ' through environment variables, so each test starts without settings or contact files
        ' left by an earlier test.
        NewFolders()
        clsXMLContactUser.Init()
        clsXMLContactLang.Init()
        Reset_LocalisedFieldName()
        ' The contact store and the current contact are shared module state, so they are replaced
        ' here; otherwise contacts from another test would appear in the sorted list.
        TheContactsAll = New clsContactsAll
        TheContact = Nothing
        For Each aryFields() As String In {New String() {"Ann", "Smith", "Acme", "", "111"}, New String() {"Bob", "Jones", "", "", ""},
                                             New String() {"Cid", "Smythe", "", "", "333"}, New String() {"Dan", "Miller", "Dan, Inc.", "", ""}}
            Dim objContact As clsDataRecordContact = AddContact()
            objContact.FirstName = aryFields(0)
            objContact.LastName = aryFields(1)
            objContact.CompanyName = aryFields(2)
            objContact.HomeTelephoneNumber = aryFields(4)
            ' FileAs is set by hand as "Last, First", the form the window itself produces for a
            ' new contact in StoreTests.
            objContact.FileAs = aryFields(1) & ", " & aryFields(0)
        Next
        ' Field 33 is shown as LastName and 23 as FirstName, so the master line of Ann Smith reads
        ' "Smith Ann". The detail mask adds CompanyName and HomeTelephoneNumber, as the CSV header
        ' in the last test shows.
        m_objPresenter = New clsContactPresenter With {.DisplayMasterMaskFields = "33,23", .DisplayDetailMaskFields = "23,33,17,31"}
        ' Each handler keeps only the latest text. When the presenter reports OK as False, for
        ' example with an empty list, the text becomes "-", which the filter and delete tests
        ' check for.
        AddHandler m_objPresenter.PresentBrailleInfo, Sub(S, OK) m_strBraille = If(OK, S, "-")
        AddHandler m_objPresenter.PresentSpeechInfo, Sub(S, OK) m_strSpeech = If(OK, S, "-")
        ' Console output is redirected so that beeps, written as lines starting with "beep:", can
        ' be counted by Beeps.
        Console.SetOut(m_sbOutput)
    End Sub

    Private Function Beeps() As Integer
        ' The count covers all output since the constructor, so it only grows. That is why the
        ' navigation test expects 1, then 2, then 3 after each further edge hit.
        Return m_sbOutput.ToString.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("beep:"))
    End Function

    Private Function Lines() As List(Of String)
        Dim lstLines As New List(Of String)
        ' Lines walks the whole sorted list from the first contact and reads the braille text
        ' after each step. It leaves the cursor on the last contact, and its result depends on
        ' BrailleFieldMode still showing the master line.
        m_objPresenter.Navigate("first")
        For i As Integer = 1 To m_objPresenter.GetSortedContactsCount
            lstLines.Add(m_strBraille)
            ' The loop skips the move after the last contact, so Lines itself never triggers the
            ' end-of-list beep.
            If i < m_objPresenter.GetSortedContactsCount Then m_objPresenter.Navigate("nextNS")
        Next
        Return lstLines
    End Function

    <Fact>
    Public Sub NavigationMovesInSortOrderAndBeepsAtTheEnds()
        m_objPresenter.PrepareLines()
        Assert.Equal({"Jones Bob", "Miller Dan", "Smith Ann", "Smythe Cid"}, Lines())
        m_objPresenter.Navigate("first")
        ' Moving before the first contact must beep. The next step "10next" from the first of four
        ' contacts stops at the last contact instead of overshooting.
        m_objPresenter.Navigate("prev")
        Assert.Equal(1, Beeps())
        m_objPresenter.Navigate("10next")
        Assert.Equal("Smythe Cid", m_strBraille)
        m_objPresenter.Navigate("next")
        Assert.Equal(2, Beeps())
        m_objPresenter.Navigate("10prev")
        Assert.Equal("Jones Bob", m_strBraille)
        m_objPresenter.Navigate("last")
        m_objPresenter.Navigate("prev")
        Assert.Equal("Smith Ann", m_strBraille)
        ' "right" leaves the master line for the first detail field, FirstName, and shows name and
        ' value. "5right" from there stops at the last detail field, and one more "right" beeps.
        m_objPresenter.Navigate("right")
        Assert.Equal("FirstName Ann", m_strBraille)
        Assert.Equal("FirstName Ann", m_strSpeech)
        m_objPresenter.Navigate("5right")
        Assert.Equal("HomeTelephoneNumber 111", m_strBraille)
        m_objPresenter.Navigate("right")
        Assert.Equal(3, Beeps())
        m_objPresenter.Navigate("left")
        ' With values-only mode, "current" repeats the field under the cursor without its name.
        ' After "left" from the telephone field, that field is CompanyName, so the text is "Acme".
        m_objPresenter.BrailleFieldMode = BRFieldModes.BRFieldValuesOnly
        m_objPresenter.Navigate("current")
        Assert.Equal("Acme", m_strBraille)
        m_objPresenter.Navigate("home")
        Assert.Equal("Smith Ann", m_strBraille)
        m_objPresenter.Navigate("end")
        Assert.Equal("111", m_strBraille)
        m_objPresenter.Navigate("5left")
        ' "home" and "end" jump to the master line and to the last detail field. "5left" from the
        ' last detail field stops at display position 0, the master line.
        Assert.Equal(0, m_objPresenter.CurrentDisplayPosition)
        AddHandler m_objPresenter.GetBRLInfoFormat, Sub(ByRef I As String) I = "{0}|{1}|{2}|{3}|{4}"
        m_objPresenter.Navigate("info")
        ' The format gets five values. The expected text shows the first field's name, the master
        ' line, position 0, then 3 and 4, which match Smith Ann's place in the sorted list and the
        ' four contacts.
        Assert.Equal("LastName|Smith Ann|0|3|4", m_strBraille)
    End Sub

    <Fact>
    Public Sub FilterRuleRestrictsTheList()
        m_objPresenter.FilterRule = clsXMLContactDef.C_STANDARD_FILTERRULE
        ' Under the standard rule the value matches case-insensitively from the start of a name:
        ' "sm" keeps Smith and Smythe, and "smi" keeps only Smith.
        m_objPresenter.FilterValue = "sm"
        m_objPresenter.PrepareLines()
        Assert.Equal({"Smith Ann", "Smythe Cid"}, Lines())
        m_objPresenter.FilterValue = "smi"
        m_objPresenter.PrepareLines()
        Assert.Equal({"Smith Ann"}, Lines())
        ' "$" in the rule is replaced by FilterValue. The two conditions joined by ", or" keep Dan
        ' by first name and Jones by last name, and the result still follows the sort order.
        m_objPresenter.FilterRule = "[FirstName] = $, or [LastName] = jones"
        m_objPresenter.FilterValue = "dan"
        m_objPresenter.PrepareLines()
        Assert.Equal({"Jones Bob", "Miller Dan"}, Lines())
        m_objPresenter.FilterRule = "[HomeTelephoneNumber] <> $"
        m_objPresenter.FilterValue = "111"
        m_objPresenter.PrepareLines()
        Assert.Equal(3, m_objPresenter.GetSortedContactsCount)
        ' This rule keeps no contact, so the presenter reports no line and the handler stores "-".
        m_objPresenter.FilterRule = "[Nickname] &>= $"
        m_objPresenter.PrepareLines()
        Assert.Equal("-", m_strBraille)
        Assert.Equal(0, m_objPresenter.GetSortedContactsCount)
        ' With an empty FilterValue the same rule no longer restricts the list, and all four
        ' contacts return.
        m_objPresenter.FilterValue = ""
        m_objPresenter.PrepareLines()
        Assert.Equal(4, m_objPresenter.GetSortedContactsCount)
    End Sub

    <Fact>
    Public Sub SortsByFieldByContactLineAndByBirthday()
        m_objPresenter.SortField = "[FirstName]"
        m_objPresenter.PrepareLines()
        Assert.Equal({"Smith Ann", "Jones Bob", "Smythe Cid", "Miller Dan"}, Lines())
        ' Index 3 is Dan Miller. Renaming him "adams" in lower case and sorting by the master line
        ' puts "adams Dan" before "Jones Bob", so the comparison ignores case.
        TheContactsAll.m_aryLiContactsAll(3).LastName = "adams"
        m_objPresenter.SortByDisplayMasterMask = True
        m_objPresenter.PrepareLines()
        Assert.Equal({"adams Dan", "Jones Bob", "Smith Ann", "Smythe Cid"}, Lines())
        ' Ann's birthday is 10 days ahead and Cid's 2 days ahead. Sorting by birthday orders by
        ' the next occurrence, not by year of birth, so Cid comes before Ann and the contacts
        ' without a birthday follow.
        TheContactsAll.m_aryLiContactsAll(0).Birthday = Date.Today.AddDays(10).AddYears(-40)
        TheContactsAll.m_aryLiContactsAll(2).Birthday = Date.Today.AddDays(2).AddYears(-20)
        m_objPresenter.SortByDisplayMasterMask = False
        m_objPresenter.SortField = "[Birthday]"
        m_objPresenter.PrepareLines()
        Assert.Equal({"Smythe Cid", "Smith Ann"}, Lines().Take(2))
    End Sub

    <Fact>
    Public Sub SearchesFindOrReportTheEnds()
        m_objPresenter.PrepareLines()
        m_objPresenter.Navigate("first")
        ' The search starts after the current contact (Jones) and ignores case: "SM" finds Smith,
        ' the next "sm" finds Smythe, and a further one reports the bottom of the list.
        Assert.Equal(SearchResult.SearchOK, m_objPresenter.SearchNextContact("SM", False))
        Assert.Equal("Smith Ann", m_objPresenter.CurrentFieldText)
        Assert.Equal(SearchResult.SearchOK, m_objPresenter.SearchNextContact("sm", False))
        Assert.Equal(SearchResult.SearchAtBottom, m_objPresenter.SearchNextContact("sm", False))
        Assert.Equal(SearchResult.SearchOK, m_objPresenter.SearchFromFirstContact("jones", False))
        Assert.Equal(SearchResult.SearchAtTop, m_objPresenter.SearchPrevContact("jones", False))
        ' "acme" is only in Ann's company field, not in any master line. The search fails with
        ' False and succeeds with True, so the flag widens the search beyond the line.
        Assert.Equal(SearchResult.SearchNotFound, m_objPresenter.SearchFromLastContact("acme", False))
        Assert.Equal(SearchResult.SearchOK, m_objPresenter.SearchFromLastContact("acme", True))
        Assert.Equal("Smith Ann", m_objPresenter.CurrentFieldText)
        ' An empty store after PrepareLines gives SearchNoData rather than SearchNotFound.
        TheContactsAll.m_aryLiContactsAll.Clear()
        m_objPresenter.PrepareLines()
        Assert.Equal(SearchResult.SearchNoData, m_objPresenter.SearchFromFirstContact("a", False))
    End Sub

    <Fact>
    Public Sub AddPutUpdateAndDeleteChangeTheStore()
        m_objPresenter.PrepareLines()
        m_objPresenter.AddNewContact()
        Dim boChanged As Boolean
        ' boChanged is True only when the value differs from the stored one, so writing "Beta Ltd"
        ' a second time reports no change.
        m_objPresenter.PutContactField("CompanyName", "Beta Ltd", boChanged)
        Assert.True(boChanged)
        m_objPresenter.PutContactField("CompanyName", "Beta Ltd", boChanged)
        Assert.False(boChanged)
        m_objPresenter.UpdateContact(False, True)
        ' With no first or last name, FileAs falls back to the company name. The new record gets
        ' ItemID 5, one past the four existing contacts.
        Assert.Equal("Beta Ltd", TheContact.FileAs)
        Assert.Equal(5, TheContact.ItemID)
        Assert.Equal(1, m_objPresenter.GetSortIndex)
        m_objPresenter.PutContactField("LastName", "Able", boChanged)
        m_objPresenter.UpdateContact(True, True)
        ' Setting a last name afterwards and updating again keeps the FileAs already stored.
        Assert.Equal("Beta Ltd", TheContact.FileAs)
        m_objPresenter.Navigate("last")
        ' Deleting the last sorted contact moves the cursor to the new last one, Smith Ann. Five
        ' records minus one leave four.
        m_objPresenter.DeleteContact()
        Assert.Equal("Smith Ann", m_strBraille)
        Assert.Equal(4, TheContactsAll.m_aryLiContactsAll.Count)
        m_objPresenter.Navigate("first")
        m_objPresenter.DeleteContact()
        Assert.Equal("Jones Bob", m_strBraille)
        For i As Integer = 1 To 3
            ' Three more deletions remove the rest of the five records. The empty list then makes
            ' the handler store "-".
            m_objPresenter.DeleteContactMySort()
        Next
        Assert.Equal("-", m_strBraille)
        Assert.Empty(TheContactsAll.m_aryLiContactsAll)
    End Sub

    <Fact>
    Public Sub CSVFileHoldsTheSelectedRowsAndColumns()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".csv")
        Dim intWritten As Integer
        m_objPresenter.FilterRule = clsXMLContactDef.C_STANDARD_FILTERRULE
        m_objPresenter.FilterValue = "sm"
        m_objPresenter.PrepareLines()
        ' The display-and-detail selection writes the master mask fields first, then the detail
        ' fields not yet written, each once. Only the two contacts matching "sm" are written under
        ' the header line.
        m_objPresenter.WriteContactDataInCSVFileHelper(clsContactDefines.C_CONTACTSELECTIONTYPE_ALLFILTERED, clsContactDefines.C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK, strFile, intWritten)
        Assert.Equal(2, intWritten)
        Assert.Equal({"LastName,FirstName,CompanyName,HomeTelephoneNumber", "Smith,Ann,Acme,111", "Smythe,Cid,,333"}, File.ReadAllLines(strFile))
        m_objPresenter.WriteContactDataInCSVFileHelper(clsContactDefines.C_CONTACTSELECTIONTYPE_ALL, clsContactDefines.C_CONTACTDATAFIELDSTYPE_DETAILMASK, strFile, intWritten)
        Assert.Equal(4, intWritten)
        ' Line index 4 is the fourth data row after the header. A value containing a comma is
        ' quoted, and the empty telephone number still leaves a trailing comma.
        Assert.Equal("Dan,Miller,""Dan, Inc."",", File.ReadAllLines(strFile)(4))
        ' The body holds quotes and a CRLF. The expected CSV wraps it in quotes, doubles each
        ' inner quote and keeps the line break inside the field.
        TheContact.Body = "say ""hi""" & vbCrLf & "bye"
        m_objPresenter.WriteContactDataInCSVFileHelper(clsContactDefines.C_CONTACTSELECTIONTYPE_CURRENT, clsContactDefines.C_CONTACTDATAFIELDSTYPE_ALL, strFile, intWritten)
        Assert.Equal(1, intWritten)
        Dim strCSV As String = File.ReadAllText(strFile)
        Assert.StartsWith("Anniversary,AssistantName,", strCSV)
        Assert.Contains(",""say """"hi""""" & vbCrLf & "bye"",", strCSV)
    End Sub

End Class
