' Handles the dialogs of the contacts form, each opened from a key stroke in the contact
' application, and reacts to the events those dialogs raise. Each Do... method creates or
' initialises a sub-form, usually clears ActivatedFromExtern, then shows the form and brings it to
' the front. The matching handler hides the dialog and returns focus to this form. On OK it writes
' the result into clsContactSettings or clsXMLContactUser, calls SetPresenterSettings so the
' presenter picks up the change, optionally re-sorts or refreshes the list, and redraws the
' current contact with Show_Act_Contact. The edit dialog never touches contact data itself: its
' field, add, update and delete events are forwarded to ContactPresenter or queued as commands.
Imports System.Threading
Imports System.Threading.Thread
Imports ProntoVCard
Imports Pronto
Imports Pronto.Audio
Imports Pronto.IO
Imports Pronto.StandardDialogs
Imports Pronto.Extensions
Imports Pronto.Controls
Imports ProntoAppsCommon

Imports VSSerializer
Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

#Region "Strings"

#End Region


#Region " Windows Form Designer generated code "


#End Region

#Region "Call Back Functions"
    'Key strokes in contact appl.
    Private Sub DoDelContact()

        ' The deletion is not done here; the message box returns at once and the user's answer is
        ' delivered to frmAskDelete_done, with Yes as the default button.
        ActivatedFromExtern = False
        MsgBox.Show(Strings.MsgBoxAskDeleteMsg, MsgBox.enButtons.YesNo, MsgBox.enDefaultBt.vbDefaultButton1, AddressOf frmAskDelete_done)
 
    End Sub

    ''' <summary>
    ''' Opens the contact editor on the current contact, using the fields of the active edit mask
    ''' profile; the editor form is created once and reused on later calls.
    ''' </summary>
    Private Sub DoEdit()
        If objformEditContact Is Nothing Then objformEditContact = New frmEditContact
        ' The editor needs a record to work on, so an empty contact is added first; if the
        ' presenter still reports no contact afterwards, no editor is shown.
        If ContactPresenter.IsTheContactNothing Then ContactPresenter.AddNewContact()

        If Not ContactPresenter.IsTheContactNothing Then

            objformEditContact.Mode = "EDT"
            objformEditContact.TheDisplay = clsContactSettings.ActiveSetting_EditMaskProfileFields

            ' The editor starts on the field the user is currently on in the list view instead of
            ' the first field.
            objformEditContact.StartingFieldCodeNumber = ContactPresenter.CurrentFieldCodeNumber

            objformEditContact.Init_frmEditContact()
            ActivatedFromExtern = False
            objformEditContact.Show()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as DoEdit, but the editor lays out the fields of the display detail mask, so the
    ''' user edits with the fields as they are displayed.
    ''' </summary>
    Private Sub DoEditDisp()

        If objformEditContact Is Nothing Then objformEditContact = New frmEditContact
        If ContactPresenter.IsTheContactNothing Then ContactPresenter.AddNewContact()

        If Not ContactPresenter.IsTheContactNothing Then

            objformEditContact.Mode = "EDT"
            objformEditContact.TheDisplay = clsContactSettings.ActiveSetting_DisplayDetailMaskProfileFields

            objformEditContact.StartingFieldCodeNumber = ContactPresenter.CurrentFieldCodeNumber


            objformEditContact.Init_frmEditContact()
            ActivatedFromExtern = False
            objformEditContact.Show()
        End If

    End Sub
    ''' <summary>
    ''' Opens the editor in "NEW" mode; unlike DoEdit it needs no current contact and sets no
    ''' starting field.
    ''' </summary>
    Private Sub DoNew()
        If objformEditContact Is Nothing Then objformEditContact = New frmEditContact
        objformEditContact.Mode = "NEW"
        objformEditContact.TheDisplay = clsContactSettings.ActiveSetting_EditMaskProfileFields
        objformEditContact.Init_frmEditContact()
        objformEditContact.Show()
    End Sub
    ''' <summary>
    ''' Raised by the editor before it finishes a new contact, so the presenter's sort index points
    ''' at the last contact by then.
    ''' </summary>
    Private Sub EditContact_PreDoneNew() Handles objformEditContact.PreDoneNew
        ContactPresenter.SortIndexToLastContact()
    End Sub

    ''' <summary>
    ''' When the editor closes, this form comes back to the front and the current contact is redrawn
    ''' so any edits show.
    ''' </summary>
    Private Sub EditContact_Done() Handles objformEditContact.Done
        Me.BringToFront()
        Show_Act_Contact()
    End Sub

    ''' <summary>
    ''' The handlers from here on give the editor its only path to the contact data, each passing
    ''' its arguments straight to ContactPresenter.
    ''' </summary>
    Private Sub EditContact_SetCurrentContact() Handles objformEditContact.SetCurrentContact
        ContactPresenter.SetCurrentContact()
    End Sub

    ''' <summary>
    ''' boValChanged is ByRef, so whatever the presenter sets it to goes straight back to the
    ''' editor.
    ''' </summary>
    Private Sub EditContact_PutContactField(ByVal FieldCode As String, ByVal FieldVal As String, ByRef boValChanged As Boolean) Handles objformEditContact.PutContactField
        ContactPresenter.PutContactField(FieldCode, FieldVal, boValChanged)
    End Sub

    ''' <summary>
    ''' FieldVal is ByRef; the presenter fills it with the stored value of FieldCode for the editor
    ''' to display.
    ''' </summary>
    Private Sub EditContact_GetContactField(ByVal FieldCode As String, ByRef FieldVal As String) Handles objformEditContact.GetContactField
        ContactPresenter.GetContactField(FieldCode, FieldVal)
    End Sub

    Private Sub EditContact_AddNewContact() Handles objformEditContact.AddNewContact
        ContactPresenter.AddNewContact()
    End Sub

    ''' <summary>
    ''' The delete is queued through AddCommand as "DelContact" instead of being run inside the
    ''' editor's event handler.
    ''' </summary>
    Private Sub EditContact_DeleteContact() Handles objformEditContact.DeleteContact
        ActivatedFromExtern = False
        AddCommand("DelContact")
    End Sub

    ''' <summary>
    ''' Queued as "DeleteContactDirect", a separate command name from the one used by
    ''' EditContact_DeleteContact.
    ''' </summary>
    Private Sub EditContact_DeleteContactDirect() Handles objformEditContact.DeleteContactDirect
        ActivatedFromExtern = False
        AddCommand("DeleteContactDirect")
    End Sub

    ''' <summary>
    ''' Sort function type "1" uses UpdateContactMySort, the only path that receives boNewContact,
    ''' and also queues "ItemChangedAfterUpdateOrInsert". Any other value, including an empty or
    ''' missing one, goes through UpdateContact.
    ''' </summary>
    Private Sub EditContact_UpdateContact(ByVal boFileAsChanged As Boolean, ByVal boLastNameOrFirstNameOrCompanyChanged As Boolean, ByVal boNewContact As Boolean, ByVal boContactChanged As Boolean) Handles objformEditContact.EventUpdateContact
        Select Case clsXMLContactUser.Get_ContactUserSelected("SORTFUNCTIONTYP")
                Case "1"
                    ContactPresenter.UpdateContactMySort(boFileAsChanged, boLastNameOrFirstNameOrCompanyChanged, boNewContact)
                    AddCommand("ItemChangedAfterUpdateOrInsert")
                Case Else
                    ContactPresenter.UpdateContact(boFileAsChanged, boLastNameOrFirstNameOrCompanyChanged)
            End Select
        ' Auto-save runs only when the contact really changed and the user setting is non-zero;
        ' the busy sound plays for as long as the save takes.
        If boContactChanged Then
            If clsXMLContactUser.SettingContactUserSettingsGeneral.SaveAutoSaveBinContactsDataRecordFileAtDataChanged <> 0 Then
                BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)
                clsDataRecordsMainManager.MakeAutoSaveContactsData(False)
                BusyBeep_Stop(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' objfrmSort is not created here and must already exist; it is preloaded with the current sort
    ''' field and the display-master-mask sort flag.
    ''' </summary>
    Private Sub DoMaskSort()

        Me.objfrmSort.Start_frmSelectFieldNames(clsContactSettings.ActiveSetting_SortFieldSelected, clsContactSettings.ActiveSetting_SortByDisplayMasterMask)

        Me.objfrmSort.Show()
        Me.objfrmSort.BringToFront()
    End Sub

    ''' <summary>
    ''' On OK the two sort settings are written before SetPresenterSettings, and that runs before
    ''' UpdateList_Sort, so the re-sort uses the new settings. Without boResort only the view is
    ''' refreshed. Cancel just hides the dialog.
    ''' </summary>
    Private Sub MaskSort_Done(ByVal result As System.Windows.Forms.DialogResult, ByVal strStartSelectionPara As String, ByVal intSortByDisplayMasterMask As Integer, ByVal boResort As Boolean) Handles objfrmSort.Done
        Dim ex As Exception

        Try
            If result = System.Windows.Forms.DialogResult.OK Then

                ' Start BusySound
                BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)

                ' Errors are swallowed here so that BusyBeep_Stop below always runs after
                ' BusyBeep_Start.
                Try
                    clsContactSettings.ActiveSetting_SortByDisplayMasterMask = intSortByDisplayMasterMask
                    clsContactSettings.ActiveSetting_SortFieldSelected = strStartSelectionPara
                    ' Read back after both assignments, so the box shows the value derived from
                    ' the new settings.
                    txtSortType.Text = clsContactSettings.ActiveSetting_SortByFieldOrDisplayMask

                    objfrmSort.Hide()
                    Me.BringToFront()

                    SetPresenterSettings()
                    If boResort Then UpdateList_Sort()
                    Show_Act_Contact()
                Catch ex
                End Try

                ' Stop Busy Sound
                BusyBeep_Stop(False)
            Else
                objfrmSort.Hide()
                Me.BringToFront()
            End If
        Catch ex
        End Try

    End Sub

    ''' <summary>
    ''' Clears the filter value while keeping the filter type, persists the type and refreshes the
    ''' list.
    ''' </summary>
    Private Sub DoNoFilter()
        Dim filter_type As String
        Dim ex As Exception

        Try
            ' With no filter value there is nothing to clear, so the method leaves before the busy
            ' sound starts or any settings are rewritten.
            If txtFilter_Text.Length = 0 Then Exit Sub
            filter_type = txtFilterType.Text
            txtFilter_Text = ""
            ' Start BusySound
            BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)

            Try

                ' The rule is re-saved from txtFilterType as it stands; only the value is dropped,
                ' and the value lives only in txtFilter_Text, not in the user settings.
                clsXMLContactUser.Set_ContactUserGeneral("FILTERTYP", filter_type)
                clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)


                Me.SetPresenterSettings()
                Me.UpdateList_ShowAct()
            Catch ex

            End Try
            ' Stop Busy Sound
            BusyBeep_Stop(False)

        Catch ex

        End Try

    End Sub

    ''' <summary>
    ''' The filter dialog is created once; it gets the current filter value by raising
    ''' GetFilterValue, answered below from txtFilter_Text.
    ''' </summary>
    Private Sub DoSelectFilter()

        If objformFilterType Is Nothing Then objformFilterType = New frmSelectFilter

        ActivatedFromExtern = False

        objformFilterType.DoShow()
        objformFilterType.StartSelection()

        objformFilterType.BringToFront()
    End Sub

    Private Sub FilterType_GetFilterValue(ByRef FilterValue As String) Handles objformFilterType.GetFilterValue
        FilterValue = Me.txtFilter_Text
    End Sub

    ''' <summary>
    ''' Focus goes back to txtDisplay and the dialog is hidden before the result is checked, so
    ''' Cancel also restores the form.
    ''' </summary>
    Private Sub FilterType_Done(ByVal result As System.Windows.Forms.DialogResult, ByVal FilterRule As String, ByVal FilterValue As String) Handles objformFilterType.Done
        Dim ex As Exception

        Me.BringToFront()
        Me.Focus()
        Me.txtDisplay.Focus()
        objformFilterType.Hide()

        If result = System.Windows.Forms.DialogResult.OK Then

            ' Start BusySound
            BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)

            Try
                ' Both the rule and the value are applied, but only the rule is written to the
                ' user settings file.
                txtFilterType.Text = FilterRule
                txtFilter_Text = FilterValue

                clsXMLContactUser.Set_ContactUserGeneral("FILTERTYP", FilterRule)
                clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)

                ' The presenter must have the new filter before UpdateList_ShowAct rebuilds the
                ' list.
                Me.SetPresenterSettings()

                Me.UpdateList_ShowAct()
            Catch ex

            End Try
            ' Stop Busy Sound
            BusyBeep_Stop(False)
        End If

    End Sub

    ''' <summary>
    ''' objfrmSearchStartsWith is assumed to exist already; it is re-initialised on each call before
    ''' being shown.
    ''' </summary>
    Private Sub DoSearchStartsWith()

        objfrmSearchStartsWith.Start_frmSelectFieldNames()

        objfrmSearchStartsWith.Show()
        objfrmSearchStartsWith.BringToFront()
    End Sub

    ''' <summary>
    ''' On OK the presenter jumps to a contact matching the typed prefix; the form comes to the
    ''' front whether or not the user confirmed.
    ''' </summary>
    Private Sub SearchStartsWith_Done(ByVal result As System.Windows.Forms.DialogResult, ByVal strStartsWith As String) Handles objfrmSearchStartsWith.Done

        objfrmSearchStartsWith.Hide()

        If result = System.Windows.Forms.DialogResult.OK Then

            ContactPresenter.NavigateToContactStartsWith(strStartsWith)

        End If

        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Opens the go-to dialog on the current sort position, with the number of sorted contacts
    ''' passed along. Example: at position 7 of 50, Start_frmGotoContact receives 7 and 50.
    ''' </summary>
    Public Sub DoGotoContactOnSortPosition()
        Dim ex As Exception

        Try

            Dim intSortIndex As Integer

            intSortIndex = ContactPresenter.GetSortIndex
            Dim intSortedContactsCount As Integer = ContactPresenter.GetSortedContactsCount
            ' With no sorted contacts, or a sort index below 1, no dialog is shown; positions
            ' start at 1.
            If intSortedContactsCount <= 0 Then Exit Sub


            If intSortIndex < 1 Then Exit Sub
            objfrmGotoContact.Start_frmGotoContact(intSortIndex, intSortedContactsCount)
            objfrmGotoContact.Show()
            objfrmGotoContact.BringToFront()

        Catch ex

        End Try
    End Sub

    ''' <summary>
    ''' On OK the presenter moves to the chosen sort position; in every outcome, including an
    ''' exception, this form is brought back to the front.
    ''' </summary>
    Private Sub GotoContactOnSortPosition_Done(ByVal result As System.Windows.Forms.DialogResult, ByVal intSortPosition As Integer) Handles objfrmGotoContact.Done
        Dim ex As Exception

        Try
            objfrmGotoContact.Hide()

            If result = System.Windows.Forms.DialogResult.OK Then
                ContactPresenter.NavigateToContact(intSortPosition)

                Me.BringToFront()

            Else
                Me.BringToFront()
            End If
        Catch ex
            Me.BringToFront()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the field-names dialog preselecting the field code of the field the user is on.
    ''' </summary>
    Public Sub DoFieldNamesManagement()
        Dim ex As Exception

        Try

            ActivatedFromExtern = False

            Dim strFieldName As String = ""
            ' If looking up the field code throws, an empty name is passed and the dialog still
            ' opens with nothing preselected.
            Try
                strFieldName = modGlobals.FieldCode(ContactPresenter.CurrentFieldCodeNumber)

            Catch ex
                strFieldName = ""
            End Try


            objfrmSelectFieldNames.Start_frmSelectFieldNames(strFieldName)


            objfrmSelectFieldNames.Show()
            objfrmSelectFieldNames.BringToFront()

        Catch ex
        End Try
    End Sub

    ''' <summary>
    ''' On OK the presenter reloads the settings and the current contact is redrawn. The dialog is
    ''' hidden after the Try block, so this happens even when an exception was caught.
    ''' </summary>
    Private Sub FieldNamesManagement_Done(ByVal result As System.Windows.Forms.DialogResult, ByVal FS As String, ByVal FI As Integer) Handles objfrmSelectFieldNames.Done
        Dim ex As Exception

        Try
            If result = System.Windows.Forms.DialogResult.OK Then

                Me.BringToFront()

                SetPresenterSettings()
                Show_Act_Contact()
            Else
                Me.BringToFront()

            End If
        Catch ex
            Me.BringToFront()
        End Try
        objfrmSelectFieldNames.Hide()
    End Sub

    ''' <summary>
    ''' The mask profile dialog is re-initialised on every call so it lists the current profiles.
    ''' </summary>
    Public Sub DoSelectMaskProfile()
        Dim ex As Exception

        Try

            ActivatedFromExtern = False


            objfrmSelectMaskProfile.Init()

            objfrmSelectMaskProfile.Show()
            objfrmSelectMaskProfile.BringToFront()


        Catch ex
        End Try
    End Sub

    ''' <summary>
    ''' On OK both field strings are shown and saved as EDITTYP and LISTTYP before the presenter is
    ''' updated. A re-sort, with busy sound, happens only when the dialog asks for it.
    ''' </summary>
    Private Sub SelectMask_Done(ByVal result As System.Windows.Forms.DialogResult, ByVal strDisplayMaskFields As String, ByVal strEditMaskFields As String, ByVal boReSort As Boolean) Handles objfrmSelectMaskProfile.frmSelectMask_Done
        Dim ex As Exception

        Try
            If result = System.Windows.Forms.DialogResult.OK Then
                txtEditType.Text = strEditMaskFields
                txtListType.Text = strDisplayMaskFields

                clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", strEditMaskFields)
                clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", strDisplayMaskFields)
                clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
                Me.BringToFront()

                SetPresenterSettings()
                If boReSort Then
                    ' Start BusySound

                    BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)


                    ' A failed sort is swallowed so that BusyBeep_Stop still runs.
                    Try
                        UpdateList_Sort()
                    Catch ex
                    End Try
                    ' Stop Busy Sound

                    BusyBeep_Stop(False)

                End If
                Show_Act_Contact()
            Else
                Me.BringToFront()

            End If
        Catch ex
            Me.BringToFront()
        End Try
        ' Outside the Try block, so the dialog is hidden whatever the result and even after an
        ' error.
        objfrmSelectMaskProfile.Hide()
    End Sub


    ''' <summary>
    ''' Steps the display master mask to the previous profile, lets the detail and edit masks follow
    ''' according to the parting setting, announces the new profile, saves the settings and re-sorts
    ''' the list.
    ''' </summary>
    Private Sub DoDisplayMasterMaskPrevious()
        Dim Ex As Exception
        Dim strDisplayMaskFields As String
        Dim masknumber As Integer

        ' Start BusySound

        BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)

        Try
            ' Profile positions are stored as strings and converted here; a value CInt cannot
            ' convert throws and jumps to the outer Catch.
            masknumber = CInt(clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
            masknumber -= 1

            ' At position 0 there is no previous profile. Example: "0" becomes -1, so an alert
            ' beep sounds and nothing changes. The busy sound is stopped first because Exit Sub
            ' skips the stop at the end.
            If (masknumber < 0) Then
                ' Stop Busy Sound
                BusyBeep_Stop(False)
                beep(enBeep.Alert, False)
                Exit Sub
            End If

            Try
                ' Compared as strings so that unchanged positions are not rewritten to the
                ' settings store.
                If clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition <> masknumber.ToString Then
                    clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(masknumber)
                End If
            Catch Ex
            End Try
            ' Parting 1 makes the display detail mask follow the master mask; parting 2 makes both
            ' the detail and the edit mask follow; any other value changes only the master mask.
            ' Example: position "3" with parting 2 sets all three to 2.
            If clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 1 Then

                Try
                    If clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition <> masknumber.ToString Then
                        clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(masknumber)
                    End If
                Catch Ex
                End Try
            End If

            If clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 2 Then

                Try
                    If clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition <> masknumber.ToString Then
                        clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(masknumber)
                    End If
                Catch Ex
                End Try
                Try
                    If clsContactSettings.ActiveSetting_EditMaskProfilePosition <> masknumber.ToString Then
                        clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(masknumber)
                    End If
                Catch Ex
                End Try
            End If

            strDisplayMaskFields = ""

            ' The announcement is spoken and also sent to the form reader.
            strDisplayMaskFields = Strings.txt_SelectedDisplayMasterMask & " " _
                & clsContactSettings.GetMaskProfile(masknumber).strMaskProfileName

            If strDisplayMaskFields.Length > 0 Then
                Speak(strDisplayMaskFields)
                FormReader.SpeechOut(strDisplayMaskFields, True, Nothing, False)
            End If

            ' The text boxes and saved settings are read back from clsContactSettings after the
            ' writes, so they show whatever the parting rule produced.
            Me.txtEditType.Text = clsContactSettings.ActiveSetting_EditMaskProfileFields
            Me.txtListType.Text = clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields

            clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", clsContactSettings.ActiveSetting_EditMaskProfileFields)
            clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields)
            clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
            SetPresenterSettings()
            ' This path always re-sorts, unlike SelectMask_Done, which re-sorts only on request.
            UpdateList_Sort()
            Me.Show_Act_Contact()

        Catch Ex
        End Try

        ' Stop Busy Sound
        BusyBeep_Stop(False)

    End Sub

    ''' <summary>
    ''' Mirror of DoDisplayMasterMaskPrevious, stepping to the next profile instead.
    ''' </summary>
    Private Sub DoDisplayMasterMaskNext()
        Dim Ex As Exception
        Dim strDisplayMaskFields As String
        Dim masknumber As Integer

        ' Start BusySound
        BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)
        Try
            masknumber = CInt(clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
            masknumber += 1

            ' Valid positions run from 0 to the profile count minus 1. Example: with 5 profiles,
            ' "4" becomes 5, which is not below 5, so an alert beep sounds and the method exits
            ' after stopping the busy sound.
            If masknumber >= clsContactSettings.GetMaskProfilesCount Then
                ' Stop Busy Sound
                BusyBeep_Stop(False)
                beep(enBeep.Alert, False)
                Exit Sub
            End If

            Try
                If clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition <> masknumber.ToString Then
                    clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(masknumber)
                End If
            Catch Ex
            End Try
            If clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 1 Then

                Try
                    If clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition <> masknumber.ToString Then
                        clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(masknumber)
                    End If
                Catch Ex
                End Try
            End If

            If clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 2 Then

                Try
                    If clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition <> masknumber.ToString Then
                        clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(masknumber)
                    End If
                Catch Ex
                End Try
                Try
                    If clsContactSettings.ActiveSetting_EditMaskProfilePosition <> masknumber.ToString Then
                        clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(masknumber)
                    End If
                Catch Ex
                End Try
            End If

            strDisplayMaskFields = ""

            ' The announcement is built from the profile name at the new position, which the check
            ' above kept in range.
            strDisplayMaskFields = Strings.txt_SelectedDisplayMasterMask & " " _
                & clsContactSettings.GetMaskProfile(masknumber).strMaskProfileName
            If strDisplayMaskFields.Length > 0 Then
                Speak(strDisplayMaskFields)
                FormReader.SpeechOut(strDisplayMaskFields, True, Nothing, False)
            End If

            Me.txtEditType.Text = clsContactSettings.ActiveSetting_EditMaskProfileFields
            Me.txtListType.Text = clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields

            clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", clsContactSettings.ActiveSetting_EditMaskProfileFields)
            clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields)
            clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
            Me.SetPresenterSettings()
            UpdateList_Sort()
            Me.Show_Act_Contact()

        Catch Ex
        End Try

        ' Stop Busy Sound
        BusyBeep_Stop(False)

    End Sub


    ''' <summary>
    ''' Applies the saved favourite edit, detail and master mask profiles and the parting value,
    ''' then refreshes everything as the mask stepping methods do.
    ''' </summary>
    Private Sub DoFavoriteSettingsLoad()
        Dim Ex As Exception
        Dim strMessage As String

        ' Start BusySound
        BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)
        Try

            strMessage = ""
            '' if a profile is not in the list set it to 0

            strMessage = Strings.txt_FavoriteMasksLoaded
            ' A favourite position at or beyond the current profile count falls back to profile 0,
            ' and a not-found note is added to the announcement. Example: with 4 profiles, a
            ' favourite edit position of "6" selects profile 0.
            If CInt(clsContactSettings.FavoriteMaskSettingsData.EditMask_ProfilePosition) >= clsContactSettings.GetMaskProfilesCount Then
                clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(0)
                strMessage &= " " & Strings.txt_FavoriteEditMask_NotFound
            Else
                clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(CInt(clsContactSettings.FavoriteMaskSettingsData.EditMask_ProfilePosition))
            End If

            If CInt(clsContactSettings.FavoriteMaskSettingsData.DisplayDetailMask_ProfilePosition) >= clsContactSettings.GetMaskProfilesCount Then
                clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(0)
                strMessage &= " " & Strings.txt_FavoriteDisplayDetailMask_NotFound
            Else
                clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(CInt(clsContactSettings.FavoriteMaskSettingsData.DisplayDetailMask_ProfilePosition))
            End If

            If CInt(clsContactSettings.FavoriteMaskSettingsData.DisplayMasterMask_ProfilePosition) >= clsContactSettings.GetMaskProfilesCount Then
                clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(0)
                strMessage &= " " & Strings.txt_FavoriteDisplayMasterMask_NotFound
            Else
                clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(CInt(clsContactSettings.FavoriteMaskSettingsData.DisplayMasterMask_ProfilePosition))
            End If
            ' The parting value is copied as is after the three profile writes, with no range
            ' check.
            clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = clsContactSettings.FavoriteMaskSettingsData.DisplayAndEditMaskParting

            If strMessage.Length > 0 Then
                Speak(strMessage)
                FormReader.SpeechOut(strMessage, True, Nothing, False)

            End If

            Me.txtEditType.Text = clsContactSettings.ActiveSetting_EditMaskProfileFields
            Me.txtListType.Text = clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields

            clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", clsContactSettings.ActiveSetting_EditMaskProfileFields)
            clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields)
            clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
            Me.SetPresenterSettings()
            UpdateList_Sort()
            Me.Show_Act_Contact()

        Catch Ex
        End Try

        ' Stop Busy Sound
        BusyBeep_Stop(False)

    End Sub


    ''' <summary>
    ''' The type dialog is created once with the "MASKTYP" key and the BrailleFieldMode current at
    ''' that moment; later calls reuse that instance.
    ''' </summary>
    Public Sub DoMaskType()
        If objformMaskType Is Nothing Then objformMaskType = New frmSelectType("MASKTYP", BrailleFieldMode)
        ActivatedFromExtern = False


        objformMaskType.StartSelection()

        objformMaskType.Show()
        objformMaskType.BringToFront()
    End Sub

    ''' <summary>
    ''' Calls SetPresenterSettings again, after MaskType_NewTypeStr has updated BrailleFieldMode.
    ''' </summary>
    Private Sub MaskType_Done() Handles objformMaskType.Done
        Me.BringToFront()
        Me.SetPresenterSettings()
        Me.Show_Act_Contact()

        objformMaskType.Hide()
    End Sub

    ''' <summary>
    ''' A mask type sets the edit and list types to the same string, passes it to an open editor,
    ''' and saves both keys together with the dialog's braille field mode (stored as its integer
    ''' value) in one write.
    ''' </summary>
    Private Sub MaskType_NewTypeStr(ByVal S As String) Handles objformMaskType.NewTypeStr
        Me.txtEditType.Text = S
        Me.txtListType.Text = S
        SetPresenterSettings()

        If Not objformEditContact Is Nothing Then objformEditContact.TheDisplay = S

        clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", S)

        clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", S)

        ' BrailleFieldMode is updated only after the earlier SetPresenterSettings call in this
        ' handler.
        Me.BrailleFieldMode = objformMaskType.BrailleFieldMode

        clsXMLContactUser.Set_ContactUserGeneral("BRFIELDMODE", CInt(Me.BrailleFieldMode).ToString)
        clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)

    End Sub


    ''' <summary>
    ''' Created once with the "LISTTYP" key; the BrailleFieldMode given at construction is not
    ''' refreshed on later calls.
    ''' </summary>
    Public Sub DoListType()
        If objformListType Is Nothing Then objformListType = New frmSelectType("LISTTYP", BrailleFieldMode)
        ActivatedFromExtern = False
        objformListType.StartSelection()

        objformListType.Show()
        objformListType.BringToFront()
    End Sub

    ''' <summary>
    ''' Changes only the list type and the braille field mode; the edit type and any open editor are
    ''' left alone.
    ''' </summary>
    Private Sub ListType_NewTypeStr(ByVal S As String) Handles objformListType.NewTypeStr
        Me.txtListType.Text = S


        SetPresenterSettings()


        clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", S)

        BrailleFieldMode = objformListType.BrailleFieldMode

        clsXMLContactUser.Set_ContactUserGeneral("BRFIELDMODE", CInt(BrailleFieldMode).ToString)
        clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)

    End Sub

    ''' <summary>
    ''' Reapplies the presenter settings before redrawing, then hides the dialog.
    ''' </summary>
    Private Sub ListType_Done() Handles objformListType.Done
        Me.BringToFront()

    
        SetPresenterSettings()

        Me.Show_Act_Contact()
        objformListType.Hide()

    End Sub

    ''' <summary>
    ''' Created once with the "EDITTYP" key; unlike the other type dialogs it is shown without being
    ''' brought to the front.
    ''' </summary>
    Public Sub DoEditType()
        If objformEditType Is Nothing Then objformEditType = New frmSelectType("EDITTYP", BrailleFieldMode)

        ActivatedFromExtern = False

        objformEditType.StartSelection()

        objformEditType.Show()
    End Sub

    ''' <summary>
    ''' No SetPresenterSettings here; EditType_NewTypeStr hands the edit type straight to the editor
    ''' form instead of going through the presenter.
    ''' </summary>
    Private Sub EditType_Done() Handles objformEditType.Done
        Me.BringToFront()

        Me.Show_Act_Contact()
        objformEditType.Hide()
    End Sub

    ''' <summary>
    ''' An open editor gets the new field layout at once; the setting is also saved for editors
    ''' opened later.
    ''' </summary>
    Private Sub EditType_NewTypeStr(ByVal S As String) Handles objformEditType.NewTypeStr
        Me.txtEditType.Text = S

        If Not objformEditContact Is Nothing Then objformEditContact.TheDisplay = S

        clsXMLContactUser.Set_ContactUserGeneral("EDITTYP", S)
        clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
    End Sub

#End Region

    ''' <summary>
    ''' The search dialog is created once but is reloaded on each call with the current direction,
    ''' search text and detail-mask flag, so it always starts from this form's latest state.
    ''' </summary>
    Private Sub DoSearchDialog()

        If objformSearch Is Nothing Then objformSearch = New frmSearch

        objformSearch.SearchDir = m_SearchDirection
        objformSearch.SearchStr = Me.txtSearch.Text
        objformSearch.intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask = m_intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask

        objformSearch.StartSelection()


        ActivatedFromExtern = False

        objformSearch.Show()
        objformSearch.BringToFront()

    End Sub


End Class
