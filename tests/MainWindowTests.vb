Imports System.Reflection
Imports Pronto.Applications

''' <summary>The main window's jobs, through its menu and command queue.</summary>
Public Class MainWindowTests

    ''' <summary>The window with three contacts: Ann Smith (two numbers, one address), Bob Jones (one each), Cid Miller.</summary>
    Private Shared Function AppWithContacts() As clsAppContacts
        ' In sort order the first record is the contact entered second, then the third, then the
        ' first, as the navigation in these tests shows.
        Dim objApp As clsAppContacts = StartApp()
        EnterContact(objApp, True, "FirstName", "Ann", "LastName", "Smith", "HomeTelephoneNumber", "111", "MobileTelephoneNumber", "112", "Email1Address", "ann@example.org")
        EnterContact(objApp, True, "FirstName", "Bob", "LastName", "Jones", "HomeTelephoneNumber", "221", "Email1Address", "bob@example.org", "Email2Address", "bj@example.org")
        EnterContact(objApp, True, "FirstName", "Cid", "LastName", "Miller")
        Click(objApp, objApp.MenuNBFirstRec)
        Return objApp
    End Function

    <Fact>
    Public Sub NewEditAndDeleteContacts()
        Dim objApp As clsAppContacts = AppWithContacts()
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        ' False edits the current contact instead of adding one; only the first name changes.
        EnterContact(objApp, False, "FirstName", "Rob")
        Assert.Equal("Rob Jones 221", objApp.txtDisplay.Text)
        ' No at the delete question keeps the contact. Yes deletes it and shows the next one.
        Click(objApp, objApp.MenuDeleteRecord)
        AnswerMsgBox(objApp, "No")
        Assert.Equal("Rob Jones 221", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuDeleteRecord)
        AnswerMsgBox(objApp, "Yes")
        Assert.Equal("Cid Miller", objApp.txtDisplay.Text)
        ' Re-initialising the manager finds 2 contacts, so the deletion was stored.
        clsDataRecordsMainManager.Init_clsDataRecordsMainManager()
        Assert.Equal(2, clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll.Count)
    End Sub

    <Fact>
    Public Sub EveryMenuItemRunsACommand()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' The request enables the e-mail transfer item, so that item also runs below.
        Connection.AppConnectionContactData.RequestContactData("", "", 0)
        Dim lstItems As New List(Of MenuItem)
        ' The action is declared as Nothing first so the lambda can call itself for submenus. Only
        ' leaf items, which run commands, are collected.
        Dim objAdd As Action(Of Menu) = Nothing
        objAdd = Sub(objMenu)
                     For Each objItem As MenuItem In objMenu.MenuItems
                         If objItem.MenuItems.Count = 0 Then lstItems.Add(objItem) Else objAdd(objItem)
                     Next
                 End Sub
        objAdd(objApp.MainMenu1)
        Assert.Equal(41, lstItems.Count)
        For Each objItem As MenuItem In lstItems
            Click(objApp, objItem)
            Assert.DoesNotContain("NOT FOUND", objApp.Text)
            ' Every other open form is hidden before the next click, so a dialog left open cannot
            ' stay in front of the window. The forms are copied to a list first so the loop does
            ' not walk Application.OpenForms while forms change state.
            For Each objForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot objApp).ToList
                objForm.Hide()
            Next
        Next
    End Sub

    <Fact>
    Public Sub SearchAndFindNextStartOver()
        Dim objApp As clsAppContacts = AppWithContacts()
        Click(objApp, objApp.MenuSearch)
        Dim objSearch As frmSearch = OpenForm(Of frmSearch)()
        ' Starting on the first record, whose line has no i, the search with direction 0 lands on
        ' the next contact that has one.
        objSearch.SearchText.Text = "i"
        objSearch.ListDirection.SelectedIndex = 0
        objSearch.ButtonOK.PerformClick()
        Pump(objApp)
        Assert.Equal("Cid Miller", objApp.txtDisplay.Text)
        ' Find-next goes on to the next match. At the end of the list it asks to start over, and
        ' Yes begins again from the top, again skipping the first contact.
        Click(objApp, objApp.MenuContinueSearch)
        Assert.Equal("Ann Smith 111", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuContinueSearch)
        AnswerMsgBox(objApp, "Yes")
        Assert.Equal("Cid Miller", objApp.txtDisplay.Text)
        ' With a text that matches nothing, the question that follows is answered No and the
        ' current record stays.
        objApp.txtSearch.Text = "zzz"
        Click(objApp, objApp.MenuContinueSearch)
        AnswerMsgBox(objApp, "No")
        Assert.Equal("Cid Miller", objApp.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub GotoPositionAndStartsWith()
        Dim objApp As clsAppContacts = AppWithContacts()
        Click(objApp, objApp.MenuGotoContactOnSortPosition)
        Dim objGoto As frmGotoContact = OpenForm(Of frmGotoContact)()
        ' The dialog shows the contact count, 3. Position 4 is beyond it, so a message is answered
        ' and the dialog stays open for another number.
        Assert.Equal("3", objGoto.TB_FromContacts.Text)
        objGoto.TB_GotoContactNo.Text = "4"
        objGoto.BT_OK.PerformClick()
        AnswerMsgBox(objApp, "OK")
        objGoto.TB_GotoContactNo.Text = "3"
        ' Position 3 in sort order is the contact entered first.
        objGoto.BT_OK.PerformClick()
        Pump(objApp)
        Assert.Equal("Ann Smith 111", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuSearchSortStringStartsWith)
        Dim objStartsWith As frmSearchStartsWith = OpenForm(Of frmSearchStartsWith)()
        ' The starts-with search ignores case, so lower-case cid finds the contact whose line
        ' begins with Cid.
        objStartsWith.TB_StartsWith.Text = "cid"
        objStartsWith.BT_OK.PerformClick()
        Pump(objApp)
        Assert.Equal("Cid Miller", objApp.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub DetailsSpeechAndDeviceKeys()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' Details replaces the display with the current field's name, content, position and record
        ' number; a second click restores the plain line.
        Click(objApp, objApp.MenuDetails)
        Assert.StartsWith("Feldname: FirstName Feldinhalt: Bob Jones 221 Feldposition: 0 Datensatz: 1 von: 3", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuDetails)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        ' Output is captured anew before each part, so each assertion sees only what that part
        ' wrote.
        Dim objOutput As StringWriter = CaptureOutput()
        Click(objApp, objApp.MenuSpeakDisplayDetailMaskFields)
        Assert.Contains("speech: FirstName Bob LastName Jones HomeTelephoneNumber 221", objOutput.ToString)
        Dim objKeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        objOutput = CaptureOutput()
        ' Device number keys move the record and write braille output but no speech, which the
        ' later assertion checks on the same capture.
        objKeyDown.Invoke(objApp, {New KeyEventArgs(Keys.D3)})
        Pump(objApp)
        Assert.Equal("Cid Miller", objApp.txtDisplay.Text)
        Assert.Contains("braille: Cid Miller", objOutput.ToString)
        objKeyDown.Invoke(objApp, {New KeyEventArgs(Keys.D1)})
        Pump(objApp)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        Assert.DoesNotContain("speech:", objOutput.ToString)
        ' With ActivatedFromExtern set, activation speaks Kontakte followed by the current line.
        ' The vCard folder constant carries the same word.
        objApp.ActivatedFromExtern = True
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objApp, {EventArgs.Empty})
        Assert.Contains("speech: Kontakte Bob Jones 221", objOutput.ToString)
        Assert.Equal("Kontakte", ProntoVCard.vCardConst.sstrOwnVCFFolder)
    End Sub

    <Fact>
    Public Sub ChangedContactMovesToItsSortedPlaceWithMySort()
        StartApp()
        ' The sort type is written to the user settings first, and a second start, with False,
        ' then runs under it.
        clsXMLContactUser.Set_ContactUserGeneral("SORTFUNCTIONTYP", "1")
        clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
        Dim objApp As clsAppContacts = StartApp(False)
        EnterContact(objApp, True, "FirstName", "Ann", "LastName", "Smith")
        EnterContact(objApp, True, "FirstName", "Bob", "LastName", "Jones")
        Click(objApp, objApp.MenuNBFirstRec)
        ' Changing the last name sets FileAs to last name, comma, first name. The record moves
        ' after the other contact, so the previous record is that other one.
        EnterContact(objApp, False, "LastName", "Zorro")
        Assert.Equal("Bob Zorro", objApp.txtDisplay.Text)
        Assert.Equal("Zorro, Bob", clsDataRecordsMainManager.TheContact.FileAs)
        Click(objApp, objApp.MenuNBPrevRec)
        Assert.Equal("Ann Smith", objApp.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub DialWithOneAndWithSeveralNumbers()
        Dim objApp As clsAppContacts = AppWithContacts()
        Dim objOutput As StringWriter = CaptureOutput()
        ' Tone generation on the first record dials its single number at once.
        Click(objApp, objApp.MenuGenerateTones)
        Click(objApp, objApp.MenuNBNextRec)
        ' The next contact has no number, so dialling only gives an error beep.
        Click(objApp, objApp.MenuDialNumber)
        Assert.Contains("beep: ErrorBeep", objOutput.ToString)
        Click(objApp, objApp.MenuNBNextRec)
        ' The contact after that has two numbers, so SMS first asks which one to use; index 1
        ' sends to the mobile number.
        Click(objApp, objApp.MenuSendSMS)
        Dim objSelect As frmSelectPhoneNumber = OpenForm(Of frmSelectPhoneNumber)()
        Assert.Equal({"111 HomeTelephoneNumber", "112 MobileTelephoneNumber"}, objSelect.LB_PhoneNumbers.Items.Cast(Of String))
        objSelect.LB_PhoneNumbers.SelectedIndex = 1
        objSelect.BT_OK.PerformClick()
        Pump(objApp)
        ' Only lines starting with dial: are compared, in the order they were written.
        Assert.Equal({"dial: Tones 221", "dial: SendSMS 112"}, objOutput.ToString.Split({vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("dial:")))
    End Sub

    <Fact>
    Public Sub EMailRequestGetsOneSeveralOrNoAddress()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' The new contact, with three addresses, becomes the current record.
        EnterContact(objApp, True, "FirstName", "Anna", "LastName", "Meier", "Email1Address", "a1@x.org", "Email2Address", "a2@x.org", "Email3Address", "a3@x.org")
        Dim objOutput As StringWriter = CaptureOutput()
        ' A request with 1 as its last argument returns 0 and leaves the transfer item disabled.
        ' With 0 it returns 1 and enables the item.
        Assert.Equal(0, Connection.AppConnectionContactData.RequestContactData("CC", "", 1))
        Assert.False(objApp.MenuTransferEmailAddress.Enabled)
        Assert.Equal(1, Connection.AppConnectionContactData.RequestContactData("CC", "", 0))
        Assert.True(objApp.MenuTransferEmailAddress.Enabled)
        Click(objApp, objApp.MenuTransferEmailAddress)
        Dim objSelect As frmSelectEmailAddress = OpenForm(Of frmSelectEmailAddress)()
        ' With three addresses the choice dialog opens, and index 2 sends the third one with type
        ' CC.
        objSelect.LB_EMailAdresses.SelectedIndex = 2
        objSelect.BT_OK.PerformClick()
        Pump(objApp)
        ' Each transfer needs a fresh request. The first record has two addresses, and OK on the
        ' reused dialog sends the first of them.
        Connection.AppConnectionContactData.RequestContactData("CC", "", 0)
        Click(objApp, objApp.MenuNBFirstRec)
        Click(objApp, objApp.MenuTransferEmailAddress)
        objSelect.BT_OK.PerformClick()
        Pump(objApp)
        ' An empty type sends the contact's single address as ERP.
        Connection.AppConnectionContactData.RequestContactData("", "", 0)
        Click(objApp, objApp.MenuNBLastRec)
        Click(objApp, objApp.MenuTransferEmailAddress)
        ' The contact before the last has no address. Its question is answered Yes, which sends an
        ' empty BCC entry and disables the item until the next request.
        Connection.AppConnectionContactData.RequestContactData("BCC", "", 0)
        Click(objApp, objApp.MenuNBPrevRec)
        Click(objApp, objApp.MenuTransferEmailAddress)
        AnswerMsgBox(objApp, "Yes")
        Assert.False(objApp.MenuTransferEmailAddress.Enabled)
        Assert.Equal({"mail: CC a3@x.org Anna;Meier;", "mail: CC bob@example.org Bob;Jones;", "mail: ERP ann@example.org Ann;Smith;", "mail: BCC  "},
                     objOutput.ToString.Split({vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("mail:")))
    End Sub

    <Fact>
    Public Sub RestoreStandardSettingsAndSyncResult()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' Stepping to the next master mask changes the list type, so the restore below has
        ' something to undo.
        Click(objApp, objApp.MenuDisplayMasterMaskNext)
        Assert.NotEqual("23,33,31,25,29", objApp.txtListType.Text)
        ' Yes restores the default list type and master mask position 0, and the current contact
        ' stays on display.
        Click(objApp, objApp.MenuRestore)
        AnswerMsgBox(objApp, "Yes")
        Assert.Equal("23,33,31,25,29", objApp.txtListType.Text)
        Assert.Equal("0", clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        ' The list is cleared by hand; delivering the sync result refills it with the 3 contacts
        ' and shows the first one again.
        clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll.Clear()
        Connection.AppConnectionSync.DeliverSyncResult()
        Pump(objApp)
        Assert.Equal(3, clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll.Count)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
    End Sub

End Class
