Imports Pronto.Applications
Imports Pronto.StandardDialogs

Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

#Region "Menu"

    ' Menu work is queued (see AddCommand) under the name DoCommand reads.
    Private Sub MenuNewContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNewContact.Click
        AddCommand("MenuNewContact")
    End Sub

    Private Sub MenuEditRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditRecord.Click
        ' Menu edit is routed in DoCommand by CurrentDisplayPosition: at position 0 the whole
        ' record is edited, otherwise the field under the cursor.
        AddCommand("MenuEditRecord")
    End Sub

    Private Sub MenuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuRefresh.Click
        AddCommand("MenuRefresh")
    End Sub

    Private Sub MI_SaveContactDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_SaveContactDatabase.Click
        ' The queued name differs from the menu item's name, and DoCommand matches only
        ' "MenuSaveContactDatabase", so both strings must change together.
        AddCommand("MenuSaveContactDatabase")
    End Sub

    Private Sub MI_Import_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Import.Click
        ' This only opens the import dialog. The actual imports run as the separate "Make…"
        ' commands that DoCommand also handles.
        AddCommand("MenuImportDialog")
    End Sub

    Private Sub MI_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Export.Click
        AddCommand("MenuExportDialog")
    End Sub

    Private Sub MenuWriteContactDataInXMLFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuWriteContactDataInXMLFile.Click
        ' This queues only the dialog step. The write itself is the separate
        ' "MakeWriteContactDataInFile" command in DoCommand.
        AddCommand("MenuWriteContactDataInXMLFile")
    End Sub

    Private Sub MenuReadContactDataInXMLFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuReadContactDataInXMLFile.Click
        ' As with writing, the read itself runs later as "MakeReadContactDataFromFile".
        AddCommand("MenuReadContactDataInXMLFile")
    End Sub

    Private Sub MenuDeleteRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDeleteRecord.Click
        AddCommand("MenuDeleteRecord")
    End Sub

    Private Sub MenuSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSearch.Click
        AddCommand("MenuSearch")
    End Sub

    Private Sub MenuContinueSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuContinueSearch.Click
        AddCommand("MenuContinueSearch")
    End Sub

    Private Sub MenuNBFirstRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBFirstRec.Click
        AddCommand("MenuNBFirstRec")
    End Sub

    Private Sub MenuNBPrev10Rec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBPrev10Rec.Click
        ' The command string puts "10" before "Prev" ("MenuNB10PrevRec"), unlike the menu item's
        ' name. DoCommand matches this spelling and navigates "10prev".
        AddCommand("MenuNB10PrevRec")
    End Sub

    Private Sub MenuNBPrevRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBPrevRec.Click
        AddCommand("MenuNBPrevRec")
    End Sub

    Private Sub MenuNBNextRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBNextRec.Click
        AddCommand("MenuNBNextRec")
    End Sub

    Private Sub MenuNBNext10Rec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBNext10Rec.Click
        ' Same reordering as above: "MenuNB10NextRec" is the spelling DoCommand maps to "10next".
        AddCommand("MenuNB10NextRec")
    End Sub

    Private Sub MenuNBLastRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBLastRec.Click
        AddCommand("MenuNBLastRec")
    End Sub

    Private Sub MenuNBFirstField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBFirstField.Click
        AddCommand("MenuNBFirstField")
    End Sub

    Private Sub MenuNB5FieldsLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNB5FieldsLeft.Click
        AddCommand("MenuNB5FieldsLeft")
    End Sub

    Private Sub MenuNBOneFieldLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBOneFieldLeft.Click
        AddCommand("MenuNBOneFieldLeft")
    End Sub

    Private Sub MenuNBOneFieldRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBOneFieldRight.Click
        AddCommand("MenuNBOneFieldRight")
    End Sub

    Private Sub MenuNB5FieldsRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNB5FieldsRight.Click
        AddCommand("MenuNB5FieldsRight")
    End Sub

    Private Sub MenuNBLastField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuNBLastField.Click
        AddCommand("MenuNBLastField")
    End Sub

    Private Sub MenuGotoContactOnSortPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuGotoContactOnSortPosition.Click
        AddCommand("MenuGotoContactOnSortPosition")
    End Sub

    Private Sub MenuSearchSortStringStartsWith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSearchSortStringStartsWith.Click
        AddCommand("MenuSearchSortStringStartsWith")
    End Sub

    Private Sub MenuSelectMaskProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSelectMaskProfile.Click
        AddCommand("MenuSelectMaskProfile")
    End Sub

    Private Sub MenuDisplayMasterMaskNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDisplayMasterMaskNext.Click
        AddCommand("MenuDisplayMasterMaskNext")
    End Sub

    Private Sub MenuDisplayMasterMaskPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDisplayMasterMaskPrevious.Click
        AddCommand("MenuDisplayMasterMaskPrevious")
    End Sub

    Private Sub MenuFavoriteSettings_Load_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFavoriteSettings_Load.Click
        AddCommand("MenuFavoriteSettings_Load")
    End Sub

    Private Sub MenuSelectSortOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSelectSortOrder.Click
        AddCommand("MenuSelectSortOrder")
    End Sub

    Private Sub MenuSelectFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSelectFilter.Click
        AddCommand("MenuSelectFilter")
    End Sub

    Private Sub MenuSelectNoFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSelectNoFilter.Click
        ' The queued name is "MenuNoFilter", not the menu item's name. The item is enabled only
        ' while txtFilter_Text holds non-blank text.
        AddCommand("MenuNoFilter")
    End Sub

    Private Sub MenuFieldNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFieldNames.Click
        AddCommand("MenuFieldNames")
    End Sub

    Private Sub MenuRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuRestore.Click
        AddCommand("MenuRestore")
    End Sub

    Private Sub MenuDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDetails.Click
        ' DoCommand handles "MenuDetails" before it resets ShowInfo, so this command alone toggles
        ' between the info view and the data view.
        AddCommand("MenuDetails")
    End Sub

    Private Sub MenuSpeakDisplayDetailMaskFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSpeakDisplayDetailMaskFields.Click
        AddCommand("MenuSpeakDisplayDetailMaskFields")
    End Sub

    Private Sub MenuGenerateTones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuGenerateTones.Click
        ' Tones, dialling and SMS all go through DoDialPhoneNumbers and differ only in the
        ' enDialTyp that DoCommand passes.
        AddCommand("MenuGenerateTones")
    End Sub

    Private Sub MenuDialNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDialNumber.Click
        AddCommand("MenuDialNumber")
    End Sub

    Private Sub MenuSendSMS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSendSMS.Click
        AddCommand("MenuSendSMS")
    End Sub

    Private Sub MenuTransferEmailAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTransferEmailAddress.Click
        ' This has an effect only while an e-mail request from outside is pending
        ' (EMailContactDataModus). Otherwise DoTransferEmailAddress exits at once.
        AddCommand("MenuTransferEmailAddress")
    End Sub

    Private Sub MenuReturnToEmailWithoutAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuReturnToEmailWithoutAddress.Click
        ' DoReturnToEmailWithoutAddress also returns early when no request is pending. When one
        ' is, it sends an empty address of the requested type.
        AddCommand("MenuReturnToEmailWithoutAddress")
    End Sub
#End Region

#Region "Presenter"

    Private Sub ContactPresenter_PresentBrailleInfo(ByVal S As String, ByVal OK As Boolean) Handles ContactPresenter.PresentBrailleInfo
        ' When OK is False the presenter's text is replaced by the localized no-data message, so
        ' the display is never left with stale content.
        txtDisplay.Text = If(OK, S, Strings.txt_NoData)
    End Sub

    Private Sub ContactPresenter_PresentSpeechInfo(ByVal S As String, ByVal OK As Boolean) Handles ContactPresenter.PresentSpeechInfo
        ' txtSpeech.Text is what FormReader_ON_SpeechOut substitutes for the "ShownData" token, so
        ' whatever is set here is what gets spoken.
        txtSpeech.Text = If(OK, S, Strings.txt_NoData)
    End Sub

    ''' <summary>The presenter shows a new field or contact: it is spoken.</summary>
    Private Sub ContactPresenter_NewSpeechField(ByRef NewVal As Integer) Handles ContactPresenter.NewSpeechField
        ' Only the token is queued, not the text. The current txtSpeech.Text is read when
        ' FormReader asks for speech, and several queued tokens yield it once.
        Speak("ShownData")
    End Sub

    Private Sub ContactPresenter_GetBRLInfoFormat(ByRef I As String) Handles ContactPresenter.GetBRLInfoFormat
        ' The format string is handed back through the ByRef parameter, because the presenter asks
        ' for it by raising an event.
        I = Strings.txt_BRLInfoFormat
    End Sub

    Private Sub ContactPresenter_GetSPCInfoFormat(ByRef I As String) Handles ContactPresenter.GetSPCInfoFormat
        I = Strings.txt_SPCInfoFormat
    End Sub

    ''' <summary>Hands the presenter the window's current settings.</summary>
    Private Sub SetPresenterSettings()
        ' Every presentation setting is taken from the window controls or clsContactSettings. This
        ' must run before lines are prepared, or they are built with the old settings.
        With ContactPresenter
            .DisplayMasterMaskFields = txtListType.Text
            .DisplayDetailMaskFields = clsContactSettings.ActiveSetting_DisplayDetailMaskProfileFields
            .BrailleFieldMode = BrailleFieldMode
            ' The filter value comes through the txtFilter_Text property, so it is already trimmed
            ' of leading and trailing spaces.
            .FilterRule = txtFilterType.Text
            .FilterValue = txtFilter_Text
            ' The sort field is read from clsContactSettings, not from txtSortType, which only
            ' shows the setting.
            .SortField = clsContactSettings.ActiveSetting_SortFieldSelected
            ' The stored setting is an integer. Any non-zero value means sorting follows the
            ' display master mask.
            .SortByDisplayMasterMask = clsContactSettings.ActiveSetting_SortByDisplayMasterMask <> 0
        End With
    End Sub

#End Region

#Region "Settings"

    ''' <summary>Puts the saved selections into the window; where nothing is saved the designer's texts stay.</summary>
    Private Sub LoadUserSettings()
        ' These keys are the same ones DefaultSettings_done writes, so saved defaults come back on
        ' the next load.
        LoadUserSetting(txtListType, "LISTTYP")
        LoadUserSetting(txtEditType, "EDITTYP")
        LoadUserSetting(txtFilterType, "FILTERTYP")
        ' The sort type is not a user key. It always comes from the active contact settings.
        txtSortType.Text = clsContactSettings.ActiveSetting_SortByFieldOrDisplayMask
        Dim intMode As Integer
        ' If BRFIELDMODE is missing or not an integer, TryParse fails and BrailleFieldMode keeps
        ' its current value.
        If Integer.TryParse(clsXMLContactUser.Get_ContactUserSelected("BRFIELDMODE"), intMode) Then BrailleFieldMode = CType(intMode, BRFieldModes)
    End Sub

    Private Sub LoadUserSetting(ByVal objTextBox As Pronto.Controls.TextBox, ByVal strKey As String)
        Dim strValue As String = clsXMLContactUser.Get_ContactUserSelected(strKey)
        ' An empty stored value leaves the text box as it is, so only saved non-empty selections
        ' override the designer text.
        If strValue.Length > 0 Then objTextBox.Text = strValue
    End Sub

    Private Sub DoDefaultSettings()
        ' Cleared before the message box opens, as at the other MsgBox calls in this class.
        ActivatedFromExtern = False
        ' The box does not block. Its answer arrives later in DefaultSettings_done through the
        ' callback.
        MsgBox.Show(Strings.MsgBoxRestoreDefaultSettings, MsgBox.enButtons.YesNo, MsgBox.enDefaultBt.vbDefaultButton1, AddressOf DefaultSettings_done)
    End Sub

    ''' <summary>On Yes the standard settings of clsXMLContactDef are saved and applied; the filter value is cleared.</summary>
    Private Sub DefaultSettings_done(ByVal result As DialogResult)
        If result = DialogResult.Yes Then
            ' The standard settings are written first, so the ActiveSetting values read on the
            ' next lines already hold the defaults.
            clsContactSettings.SetAndWriteStandardSettings()
            txtListType.Text = clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields
            txtEditType.Text = clsContactSettings.ActiveSetting_EditMaskProfileFields
            txtSortType.Text = clsContactSettings.ActiveSetting_SortByFieldOrDisplayMask
            ' The filter rule comes from the clsXMLContactDef constant, because clsContactSettings
            ' offers no active filter-rule setting here.
            txtFilterType.Text = clsXMLContactDef.C_STANDARD_FILTERRULE
            ' Going through the property also disables the "No filter" menu item, because the text
            ' is now empty.
            txtFilter_Text = ""
            BrailleFieldMode = BRFieldModes.BRFieldNamesAndValues
            clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", txtListType.Text)
            clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", txtEditType.Text)
            clsXMLContactUser.Set_ContactUserGeneral("FILTERTYP", txtFilterType.Text)
            ' The enum is stored as its integer text, for example "2", which LoadUserSettings
            ' reads back with Integer.TryParse.
            clsXMLContactUser.Set_ContactUserGeneral("BRFIELDMODE", CInt(BrailleFieldMode).ToString)
            ' The four Set calls only change the in-memory settings. This single Write persists
            ' them together.
            clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
            ' The order matters: the presenter gets the new settings, UpdateList_Sort moves to
            ' position 0 and rebuilds the lines, and Show_Act_Contact then presents and announces
            ' the contact.
            SetPresenterSettings()
            UpdateList_Sort()
            Show_Act_Contact()
        End If
        ' This runs for both Yes and No, so the form returns to the front after the box closes
        ' either way.
        Me.BringToFront()
    End Sub

#End Region

#Region "Window"

    Public Sub ShowMe()
        ' Also used by On_ContactData when an e-mail request arrives, so the form is shown, raised
        ' and activated in one call.
        Me.Show()
        Me.BringToFront()
        Me.Activate()
    End Sub

    ''' <summary>After a contacts sync the contacts are read again and presented.</summary>
    Private Sub RecieveAndHandleSyncResult_Register()
        Connection.AppConnectionSync.RegisterSyncResult(AddressOf On_SyncResult)
    End Sub

    Private Sub On_SyncResult()
        ' The record manager is reinitialised before the command is queued, so the rebuilt lines
        ' read the freshly synced contacts.
        clsDataRecordsMainManager.Init_clsDataRecordsMainManager()
        ' Queuing "ItemChanged" runs UpdateList_ShowAct through the command timer. AddCommand
        ' enables that timer only while this form is active.
        AddCommand("ItemChanged")
    End Sub

    Private Sub DoSpeakLocalizeAutomaticSpeechTxtDisplay()
        ' This is reached only through the one-shot command that FormReader_ON_SpeechOut queues
        ' after the shown data has been spoken. An empty text says nothing.
        If Not String.IsNullOrEmpty(m_strLocalizeAutomaticSpeechTxtDisplay) Then
            FormReader.SpeechOut(m_strLocalizeAutomaticSpeechTxtDisplay, False, Nothing, False)
        End If
    End Sub

    ''' <summary>Speaks the long name and value of each display detail mask field of the current contact.</summary>
    Private Sub SpeakDisplayDetailMaskFields()
        Dim lstParts As New List(Of String)
        ' Each field number of the detail mask profile adds one part made of the long field name,
        ' a space and the contact's value. Two fields give "Name1 Value1 Name2 Value2".
        For Each intField As Integer In clsContactPresenter.MaskFieldNumbers(clsContactSettings.ActiveSetting_DisplayDetailMaskProfileFields)
            lstParts.Add(Get_LocalisedFieldNameLong(intField) & " " & clsDataRecordContactHelper.GetField(ContactPresenter.GetCurrentContact, FieldCode(intField)))
        Next
        Dim strMessage As String = String.Join(" ", lstParts)
        ' With no fields in the profile the joined string is empty and nothing is spoken.
        If strMessage.Length > 0 Then
            ' The message goes both into SpeakList and straight to FormReader.SpeechOut.
            Speak(strMessage)
            FormReader.SpeechOut(strMessage, True, Nothing, False)
        End If
    End Sub

    ''' <summary>
    ''' On a phone field with a number, that number is dialled; otherwise the contact's numbers: none
    ''' beeps, one is dialled, several are offered for a choice.
    ''' </summary>
    Private Sub DoDialPhoneNumbers(ByVal DialType As Connection.AppConnectionDial.enDialTyp)
        Dim ReturnCode As Integer
        ' The field text is trimmed first, so a phone field holding only spaces falls through to
        ' the contact's list of numbers.
        If ContactPresenter.CurrentFieldIsPhoneNumber AndAlso ContactPresenter.CurrentFieldText.Trim.Length > 0 Then
            Connection.AppConnectionDial.Dial(ContactPresenter.CurrentFieldText, "", DialType, ReturnCode)
            Exit Sub
        End If
        Dim PhoneNumbers As clsPhoneNumbers = ContactPresenter.PhoneNumbers()
        Select Case PhoneNumbers.Count
            Case 0
                ' With no number at all, only the error beep is given and nothing is dialled.
                Pronto.Audio.beep(Pronto.Audio.enBeep.ErrorBeep, False)
            Case 1
                Connection.AppConnectionDial.Dial(PhoneNumbers.PhoneNumber(0).Number, "", DialType, ReturnCode)
            Case Else
                ' Dialling then happens in SelectPhoneNumber_Selected, which receives the chosen
                ' number together with this dial type.
                DoSelectPhoneNumberDialog(PhoneNumbers, DialType)
        End Select
    End Sub

#End Region

End Class
