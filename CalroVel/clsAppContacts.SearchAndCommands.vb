' Runs the contacts form's user actions through a string command queue: menus, dialogs and device
' keys call AddCommand, which appends to CommandList and enables CommandTimer only while the form
' is active, and each timer tick takes the oldest command and hands it to DoCommand's Select
' dispatcher. Searches follow a set path: the search form's Done event stores the text and
' direction and queues MenuContinueSearch, a failed search queues ShowSearchResult, and that
' message box's answer may queue SearchFromFirst or SearchFromLast to wrap around. E-mail handover
' to an outside caller is gated by EMailContactDataModus, which On_ContactData switches on and the
' transfer methods switch off again once an address or an empty answer is sent. Speech output is
' built by collecting entries in SpeakList through Speak, which FormReader_ON_SpeechOut later
' joins into one spoken text and then clears.
Imports Pronto
Imports Pronto.Applications
Imports Pronto.StandardDialogs


Partial Public Class clsAppContacts
    Inherits Form


#Region "Search"

    ''' <summary>
    ''' Runs when the search form closes; with OK it copies text, direction and the detail-mask flag
    ''' into form state and queues MenuContinueSearch, so the search itself runs later from the
    ''' command timer rather than inside this event. Both directions queue the same command because
    ''' DoCommand picks DoSearchNext or DoSearchPrev from m_SearchDirection; any other direction
    ''' queues nothing.
    ''' </summary>
    Private Sub Search_Done(ByVal OK As Boolean) _
    Handles objformSearch.Done

        ' The dialog is hidden, not disposed, so the same instance keeps its last entries for the
        ' next search.
        objformSearch.Hide()
        Me.BringToFront()

        If OK Then
            ' Ok, controls have already been updated !
            ' (on update, sort order has allready been considered in search)

            txtSearch.Text = objformSearch.SearchStr
            m_SearchDirection = objformSearch.SearchDir
            ' A nonzero value only takes effect together with differing master and detail profile
            ' positions, as checked in IsSearchingInDisplayDetailMaskActive.
            m_intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask = objformSearch.intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask
            Select Case m_SearchDirection
                Case SearchDirection.SearchForward
                    AddCommand("MenuContinueSearch")
                Case SearchDirection.SearchBackwards
                    AddCommand("MenuContinueSearch")
            End Select

        End If

    End Sub

#End Region 'Search

#Region "SearchBoxResult"
    ''' <summary>
    ''' Callback of the message box opened by DoShowSearchResult. Yes can only come from the YesNo
    ''' boxes for reaching the end or start, and it queues a fresh search from the first record when
    ''' searching forward or from the last when searching backwards, so the search wraps around. OK
    ''' and No redisplay the current contact; any other result only brings the form forward.
    ''' </summary>
    Private Sub SearchBoxResult(ByVal result As System.Windows.Forms.DialogResult)
        Select Case result
            Case System.Windows.Forms.DialogResult.Yes
                Select Case m_SearchDirection
                    Case SearchDirection.SearchForward
                        AddCommand("SearchFromFirst")
                    Case SearchDirection.SearchBackwards
                        AddCommand("SearchFromLast")
                End Select

            Case DialogResult.OK
                Show_Act_Contact()

            Case DialogResult.No
                Show_Act_Contact()
        End Select
        Me.BringToFront()


    End Sub

#End Region 'SearchBoxResult

#Region "ShowSearchResult"

    ''' <summary>
    ''' Replaces every "$" in M with S; M is ByRef, so the caller's string is changed in place, and
    ''' if Replace throws (for example when M is Nothing) M is left as it was.
    ''' </summary>
    Private Sub ReplaceDollar(ByRef M As String, ByVal S As String)
        Try
            M = M.Replace("$", S)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Turns the SearchResult left in SResult by the last search into a message box. Not-found and
    ''' no-data get an OK-only box; at-bottom and at-top get a YesNo box whose Yes answer
    ''' SearchBoxResult turns into a wrap-around search. For any other SResult, Msg stays empty.
    ''' </summary>
    Private Sub DoShowSearchResult()
        Dim Msg As String = ""
        Dim DefaultBt As MsgBox.enDefaultBt
        Dim Buttons As MsgBox.enButtons
        Select Case SResult
            Case SearchResult.SearchNotFound
                Msg = Strings.txt_SearchNotFound
                Buttons = MsgBox.enButtons.OK_Only
                DefaultBt = MsgBox.enDefaultBt.Button2
            Case SearchResult.SearchNoData
                Msg = Strings.txt_NoData
                Buttons = MsgBox.enButtons.OK_Only
                DefaultBt = MsgBox.enDefaultBt.Button2
            Case SearchResult.SearchAtBottom
                Msg = Strings.txt_SearchNotFoundUntilEnd
                Buttons = MsgBox.enButtons.YesNo
                DefaultBt = MsgBox.enDefaultBt.vbDefaultButton1
            Case SearchResult.SearchAtTop
                Msg = Strings.txt_SearchNotFoundUntilTop
                Buttons = MsgBox.enButtons.YesNo
                DefaultBt = MsgBox.enDefaultBt.vbDefaultButton1
        End Select
        ' The search text is inserted with a trailing space; with txtSearch holding "Smith", each
        ' "$" in the message becomes "Smith ".
        ReplaceDollar(Msg, txtSearch.Text & " ")
        ' Cleared before the box opens, as DoSelectPhoneNumberDialog and
        ' DoSelectEmailAddressDialog also do before showing their forms.
        ActivatedFromExtern = False ' wegen MsgBox here act form still Reader
        ' The user's answer is delivered to SearchBoxResult rather than returned here.
        MsgBox.Show(Msg, Buttons, DefaultBt, AddressOf SearchBoxResult)
    End Sub


#End Region 'ShowSearchResult

#Region "InternalSearch"

#Region "Search"

    ''' <summary>
    ''' Restarts the search at the first record with the current text. On SearchOK the found contact
    ''' is presented at once; any other result queues ShowSearchResult, so the message appears on a
    ''' later tick, after DoCommand has already stopped the busy beep.
    ''' </summary>
    Private Sub DoSearchFromFirst()
        ' Search started, beginning there
        ' with first record
        SResult = ContactPresenter.SearchFromFirstContact(txtSearch.Text, IsSearchingInDisplayDetailMaskActive())

        Select Case SResult
            Case SearchResult.SearchOK
                Show_Act_Contact()
            Case Else
                AddCommand("ShowSearchResult")
        End Select

    End Sub     ' DoSearchFromFirst

    ''' <summary>
    ''' Same as DoSearchFromFirst but starting at the last record; it is queued by SearchBoxResult
    ''' after a backwards search reached the top.
    ''' </summary>
    Private Sub DoSearchFromLast()
        SResult = ContactPresenter.SearchFromLastContact(txtSearch.Text, IsSearchingInDisplayDetailMaskActive())

        Select Case SResult
            Case SearchResult.SearchOK
                Show_Act_Contact()
            Case Else
                AddCommand("ShowSearchResult")
        End Select

    End Sub     ' DoSearchFromLast

    ''' <summary>
    ''' Continues forward from the current record; a miss stores the result in SResult for
    ''' DoShowSearchResult.
    ''' </summary>
    Private Sub DoSearchNext()
        SResult = ContactPresenter.SearchNextContact(txtSearch.Text, IsSearchingInDisplayDetailMaskActive())

        Select Case SResult
            Case SearchResult.SearchOK
                Show_Act_Contact()
            Case Else
                AddCommand("ShowSearchResult")
        End Select

    End Sub     ' DoSearchNext

    ''' <summary>
    ''' Continues backwards from the current record, with the same result handling as DoSearchNext.
    ''' </summary>
    Private Sub DoSearchPrev()
        SResult = ContactPresenter.SearchPrevContact(txtSearch.Text, IsSearchingInDisplayDetailMaskActive())

        Select Case SResult
            Case SearchResult.SearchOK
                Show_Act_Contact()
            Case Else
                AddCommand("ShowSearchResult")
        End Select

    End Sub     ' DoSearchPrev

    ''' <summary>
    ''' True only when the stored flag is nonzero and the master and detail mask profile positions
    ''' differ; with flag 1, master 2 and detail 2 it returns False, and any exception while reading
    ''' the settings also yields False.
    ''' </summary>
    Private Function IsSearchingInDisplayDetailMaskActive() As Boolean
        Try
            If m_intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask <> 0 AndAlso
               clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition <> clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Searching_BusyBeepStop()
        ' Ends the busy sound started by Searching_BusyBeepStart; DoCommand calls it after each
        ' search, also when the search threw.
        Audio.BusyBeep_Stop(False)
    End Sub

    Private Sub Searching_BusyBeepStart()
        ' Plays the busy sound at highest thread priority while a search runs.
        Audio.BusyBeep_Start(System.Threading.ThreadPriority.Highest, "Progress.wav", False)
    End Sub


#End Region 'Search

#End Region 'InternalSearch

#Region "DialPhoneNumbers"

    ''' <summary>
    ''' Creates the phone number selection form on first use and reuses it afterwards. DialType and
    ''' the number list are set before Start so Start works on the current contact's data; the
    ''' chosen number arrives through SelectPhoneNumber_Selected and closing through
    ''' SelectPhoneNumber_Done.
    ''' </summary>
    Private Sub DoSelectPhoneNumberDialog(ByVal PhoneNumbers As clsPhoneNumbers, ByVal DialType As Connection.AppConnectionDial.enDialTyp)
        If objformSelectPhoneNumber Is Nothing Then objformSelectPhoneNumber = New frmSelectPhoneNumber
        ActivatedFromExtern = False ' wegen MsgBox here act form still Reader

        objformSelectPhoneNumber.DialType = DialType
        objformSelectPhoneNumber.PhoneNumbers = PhoneNumbers
        objformSelectPhoneNumber.Start()

        objformSelectPhoneNumber.Show()
        objformSelectPhoneNumber.BringToFront()
    End Sub

    Private Sub SelectPhoneNumber_Done() Handles objformSelectPhoneNumber.Done
        objformSelectPhoneNumber.Hide()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Dials the number picked in the selection form with the dial type it reports; a Nothing
    ''' selection dials nothing, and the ReturnCode filled by Dial is not evaluated here.
    ''' </summary>
    Private Sub SelectPhoneNumber_Selected(ByVal PhoneNumber As clsPhoneNumber, ByVal DialType As Connection.AppConnectionDial.enDialTyp) Handles objformSelectPhoneNumber.Selected
        If PhoneNumber Is Nothing Then Exit Sub
        Dim ReturnCode As Integer
        Connection.AppConnectionDial.Dial(PhoneNumber.Number(), "", DialType, ReturnCode)
    End Sub


#End Region 'DialPhoneNumbers

#Region "FormReader"


    ''' <summary>
    ''' Focuses the form and then txtDisplay, and queues the "ShownData" marker, which
    ''' FormReader_ON_SpeechOut later replaces with the text of txtSpeech.
    ''' </summary>
    Private Sub GenerateFocus()

        Me.Focus()
        ' set focus on object  which would have focus if Form first loaded
        txtDisplay.Focus()

        Speak("ShownData")

    End Sub

#End Region 'FormReader

#Region "Navigate"

    ''' <summary>
    ''' Has the presenter output the current record, then focuses and announces it; used after
    ''' successful searches, refresh and dialog answers.
    ''' </summary>
    Private Sub Show_Act_Contact()
        ContactPresenter.PresentCurrentData()
        GenerateFocus()
    End Sub

    ''' <summary>
    ''' Resets the display position to 0 before preparing the lines, so a new sort starts at the
    ''' top; unlike the other update methods it neither focuses nor speaks.
    ''' </summary>
    Private Sub UpdateList_Sort()
        ContactPresenter.CurrentDisplayPosition = 0 ' first record
        ContactPresenter.PrepareLines()
    End Sub     ' UpdateList_Sort

    ''' <summary>
    ''' Rebuilds the lines at the current position and announces them; run for the ItemChanged
    ''' command.
    ''' </summary>
    Private Sub UpdateList_ShowAct()
        ContactPresenter.PrepareLines()
        GenerateFocus()
    End Sub

    ''' <summary>
    ''' Variant of UpdateList_ShowAct that rebuilds through PrepareLinesAfterUpdateOrInsert, used
    ''' after a record was edited or added.
    ''' </summary>
    Private Sub UpdateList_ShowActAfterUpdateOrInsert()
        ContactPresenter.PrepareLinesAfterUpdateOrInsert()
        GenerateFocus()
    End Sub

#End Region 'Navigate

#Region "StandardFunctions"

    ''' <summary>
    ''' Queues text for the screen reader; without a FormReader the text is dropped.
    ''' FormReader_ON_SpeechOut joins all queued entries and empties SpeakList.
    ''' </summary>
    Private Sub Speak(ByVal txt As String)
        If Not FormReader Is Nothing Then
            SpeakList.Add(txt)
            FormReader.GotInfo()
        End If
    End Sub

#End Region 'StandardFunctions


#Region "ConnectionDataFunctions"

    ''' <summary>
    ''' Accepts a contact data request only for ConnectionDataTyp 0: it switches on e-mail mode,
    ''' remembers the requested type string for the later answer, shows the form and reports 1. Any
    ''' other type reports 0, and an exception reports 3.
    ''' </summary>
    Private Sub On_ContactData(ByVal strContactDataPara As String, ByVal strShow As String, ByVal ConnectionDataTyp As Integer, ByRef intProcessState As Integer)
        Try
            ' Aufgerufen vom Connection-Server-Thread
            ' Prüfen ob was nicht geht, besser schon hier !!
            If ConnectionDataTyp = 0 Then
                ' Setting the property, not the field, also enables the three e-mail menu items.
                EMailContactDataModus = True
                m_EMailContactDataTyp = strContactDataPara
                ShowMe()
                intProcessState = 1
            Else
                intProcessState = 0
                Exit Sub
            End If
        Catch ex As Exception
            intProcessState = 3
        End Try

    End Sub 'On_ContactData

    ''' <summary>
    ''' Answers a pending e-mail request with an empty value and empty header text. The requested
    ''' type string maps "CC" to CC, "BCC" to BCC and anything else to ERP; exceptions from the call
    ''' are swallowed.
    ''' </summary>
    Private Sub DoReturnToEmailWithoutAddress()
        ' kein Email-Adress Daten-Übergabe
        Try

            Dim ContactDataTyp As Connection.AppConnectionContactData.enContactDataTyp
            Dim ReturnCode As Integer = 0
            Dim ContactDataWert As String = ""
            Dim strShow As String = ""

            ' Without a pending request nothing is sent; because the mode is switched off right
            ' after, a second call sends nothing either.
            If EMailContactDataModus = False Then Exit Sub

            EMailContactDataModus = False
            Select Case m_EMailContactDataTyp
                Case "CC"
                    ContactDataTyp = Connection.AppConnectionContactData.enContactDataTyp.CC
                Case "BCC"
                    ContactDataTyp = Connection.AppConnectionContactData.enContactDataTyp.BCC
                Case Else
                    ContactDataTyp = Connection.AppConnectionContactData.enContactDataTyp.ERP
            End Select

            Call Connection.AppConnectionContactData.ContactData(ContactDataWert, strShow, ContactDataTyp, ReturnCode)
        Catch ex As Exception
            ' ContactData hat gar keine Rückgabe, wenn keine ContactData von Außen
        End Try

    End Sub

    ''' <summary>
    ''' Sends the current contact's e-mail address back to the requesting program. The mode is
    ''' switched off first; if no address is sent at once, it is switched back on (no addresses
    ''' found, a failure, or a cancelled selection in SelectEmailAddress_Done) so the e-mail menus
    ''' stay usable for another try.
    ''' </summary>
    Private Sub DoTransferEmailAddress()
        Dim ContactDataWert As String
        Dim ContactDataTyp As Connection.AppConnectionContactData.enContactDataTyp

        Dim r As clsDataRecordContact
        Dim ReturnCode As Integer = 0
        Dim EmailAdresses As New clsEmailAddresses
        Dim strShow As String = ""
        Dim intEmailAddressesCount As Integer

        Try

            If EMailContactDataModus = False Then Exit Sub
            EMailContactDataModus = False

            Select Case m_EMailContactDataTyp
                Case "CC"
                    ContactDataTyp = Connection.AppConnectionContactData.enContactDataTyp.CC
                Case "BCC"
                    ContactDataTyp = Connection.AppConnectionContactData.enContactDataTyp.BCC
                Case Else
                    ContactDataTyp = Connection.AppConnectionContactData.enContactDataTyp.ERP
            End Select

            ' anzuzeigender Kopftext bei der Auswahl des korrekten ER

            ' Aktive Person abfragen , ProcessState has been set !
            r = ContactPresenter.GetCurrentContact
            Try
                If Not r Is Nothing Then
                    ' Header text sent with the address, as first name, last name and company
                    ' joined by ";"; with first name "A", last name "B" and no company it is
                    ' "A;B;".
                    strShow = r.FirstName & ";" & r.LastName & ";" & r.CompanyName
                Else
                    strShow = ";;;"
                End If
            Catch ex As Exception
            End Try

            ' At a display position other than 0, a focused field that is itself an e-mail address
            ' with non-blank text is sent directly without asking.
            If ContactPresenter.CurrentDisplayPosition <> 0 Then
                ' aktuell aktiven DAtensatz nehmen im FALL es reicht, sonst suche ein Email-Feld und bei mehreren abfrage welches
                ' Command to Back, Value of Email to back without bracket
                If ContactPresenter.CurrentFieldIsEmailAddress Then
                    ContactDataWert = ContactPresenter.CurrentFieldText
                    ' A blank or whitespace-only field falls through to collecting all addresses
                    ' of the contact.
                    If ContactDataWert.Trim.Length > 0 Then
                        Call Connection.AppConnectionContactData.ContactData(ContactDataWert, strShow, ContactDataTyp, ReturnCode)
                        Exit Sub
                    End If
                End If
            End If

            ' Per the code's note, starting the count at 0 means all addresses are collected when
            ' the display position is 0.
            intEmailAddressesCount = 0 'Add all if CurrentDisplayPosition is 0
            EmailAdresses = ContactPresenter.EmailAddresses(intEmailAddressesCount)

            ' With no addresses, mode is switched on again before asking, so on Yes
            ' DoReturnToEmailWithoutAddress passes its mode check, and on No the request stays
            ' open.
            If EmailAdresses.Count = 0 Then
                EMailContactDataModus = True
                MsgBox.Show(Strings.MsgBoxAskRemoveToEmailWithoutAddressMsg,
                            MsgBox.enButtons.YesNo,
                            MsgBox.enDefaultBt.vbDefaultButton1,
                            AddressOf OnAskRemoveToEmailWithoutAddress_done)

            ElseIf EmailAdresses.Count = 1 Then
                ' Only one address
                Call Connection.AppConnectionContactData.ContactData(EmailAdresses.EmailAddress(0).FieldValue, strShow, ContactDataTyp, ReturnCode)
            Else
                ' more than one address
                Call DoSelectEmailAddressDialog(EmailAdresses, ContactDataTyp, strShow)
            End If ' (EmailAdresses.Count = 0) Then
        Catch ex As Exception
            ' Any failure reopens the request so the user can retry from the menu.
            EMailContactDataModus = True
        End Try

    End Sub ' DoTransferEmailAddress

    ''' <summary>
    ''' Only Yes sends the empty answer; any other answer leaves the request and mode untouched.
    ''' </summary>
    Private Sub OnAskRemoveToEmailWithoutAddress_done(ByVal result As System.Windows.Forms.DialogResult)
        Select Case result
            Case DialogResult.Yes
                Call DoReturnToEmailWithoutAddress()
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the Enabled state of MenuEmail, MenuTransferEmailAddress and
    ''' MenuReturnToEmailWithoutAddress in step with the mode, so the mode must always be changed
    ''' through this property rather than the field.
    ''' </summary>
    Private Property EMailContactDataModus() As Boolean
        Get
            Return m_EMailContactDataModus
        End Get
        Set(ByVal value As Boolean)
            m_EMailContactDataModus = value
            If m_EMailContactDataModus Then
                MenuEmail.Enabled = True
                MenuTransferEmailAddress.Enabled = True
                MenuReturnToEmailWithoutAddress.Enabled = True
            Else
                MenuTransferEmailAddress.Enabled = False
                MenuReturnToEmailWithoutAddress.Enabled = False
                MenuEmail.Enabled = False
            End If
        End Set
    End Property

#End Region 'ConnectionDataFunctions

#Region "FunctionButtonProperties"

    ''' <summary>
    ''' Stores the filter text without leading or trailing spaces (other whitespace is kept), so "
    ''' abc " becomes "abc". If trimming throws, the raw value is assigned; MenuSelectNoFilter is
    ''' enabled only when the stored text is not empty.
    ''' </summary>
    Private Property txtFilter_Text() As String
        Get
            Return txtFilter.Text
        End Get
        Set(ByVal value As String)
            Try
                value = value.TrimStart(" "c)
                txtFilter.Text = value.TrimEnd(" "c)

            Catch ex As Exception
                txtFilter.Text = value
            End Try
            If txtFilter.Text.Length = 0 Then
                MenuSelectNoFilter.Enabled = False
            Else
                MenuSelectNoFilter.Enabled = True
            End If
        End Set
    End Property

#End Region

#Region "EmailAddresses"

    ''' <summary>
    ''' Creates the e-mail selection form on first use and reuses it; type, address list and header
    ''' text are assigned before Init so Init works on the current request. The choice arrives
    ''' through SelectEmailAddress_Selected.
    ''' </summary>
    Private Sub DoSelectEmailAddressDialog(ByVal EmailAddresses As clsEmailAddresses, ByVal ContactData As Connection.AppConnectionContactData.enContactDataTyp, ByVal strShow As String)
        If objformSelectEmailAddress Is Nothing Then objformSelectEmailAddress = New frmSelectEmailAddress
        ActivatedFromExtern = False ' wegen MsgBox here act form still Reader

        objformSelectEmailAddress.ContactDataTyp = ContactData
        objformSelectEmailAddress.EmailAddresses = EmailAddresses
        objformSelectEmailAddress.strShow = strShow
        objformSelectEmailAddress.Init()

        objformSelectEmailAddress.Show()
        objformSelectEmailAddress.BringToFront()
    End Sub

    ''' <summary>
    ''' A cancelled selection switches e-mail mode on again, so the request can be answered later;
    ''' after OK it stays off.
    ''' </summary>
    Private Sub SelectEmailAddress_Done(ByVal boOk As Boolean) Handles objformSelectEmailAddress.Done
        If Not boOk Then EMailContactDataModus = True
        objformSelectEmailAddress.Hide()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Sends the chosen address with the header text and type the selection form hands back; a
    ''' Nothing selection sends nothing.
    ''' </summary>
    Private Sub SelectEmailAddress_Selected(ByVal EmailAddress As clsEmailAddress, ByVal ContactDataTyp As Connection.AppConnectionContactData.enContactDataTyp, ByVal strShow As String) Handles objformSelectEmailAddress.Selected
        If EmailAddress Is Nothing Then Exit Sub
        Dim ReturnCode As Integer
        Call Connection.AppConnectionContactData.ContactData(EmailAddress.FieldValue, strShow, ContactDataTyp, ReturnCode)
    End Sub

#End Region 'EmailAddresses

#Region "CommandTimer"

    ''' <summary>
    ''' Runs one queued command per tick, oldest first. The timer is switched off as soon as the
    ''' list is empty, before the command runs, so a command queued by DoCommand switches it on
    ''' again through AddCommand; within this code the timer is only enabled by AddCommand right
    ''' after an entry was added.
    ''' </summary>
    Private Sub CommandTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandTimer.Tick
        ' take first command:
        Dim Cmd As String = CType(CommandList(0), String)
        CommandList.RemoveAt(0)
        If CommandList.Count = 0 Then
            CommandTimer.Enabled = False
        End If
        DoCommand(Cmd)
    End Sub

#End Region 'CommandTimer

#Region "AddCommand"


    ''' <summary>
    ''' Always queues the command but starts the timer only while the form is active; otherwise the
    ''' entry waits in CommandList until the timer is next enabled.
    ''' </summary>
    Private Sub AddCommand(ByVal Cmd As String)
        CommandList.Add(Cmd)
        If Me.IsActive Then
            ' no commands only if This is acitve
            ' problems avoid if menu is calling
            CommandTimer.Enabled = True
        End If
    End Sub

#End Region 'AddCommand


#Region "DoCommand"

    ''' <summary>
    ''' Central dispatcher for queued command names. MenuDetails toggles between info and data view
    ''' and keeps ShowInfo set; every other command first clears ShowInfo so data is shown, and only
    ''' an unknown command restores the previous value.
    ''' </summary>
    Private Sub DoCommand(ByVal Cmd As String)

        Dim boInfo As Boolean

        ' At log level 2 only the command name is written; from level 3 a space and the LogMemory
        ' text are appended, such as "MenuSearch " followed by the memory figures.
        If clsContactSettings.intWriteLog >= 2 Then clsContactSettings.objclsLog.WriteLog(Cmd & If(clsContactSettings.intWriteLog >= 3, " " & clsContactSettings.objclsLog.LogMemory(), ""))

        Select Case Cmd

            Case "MenuDetails"
                ' Toggles the view: True leaves info and returns to the current data, False opens
                ' the info view.
                If ShowInfo Then
                    ShowInfo = False
                    ContactPresenter.Navigate("current")
                Else
                    ShowInfo = True
                    ContactPresenter.Navigate("info")
                End If
                Exit Sub

            Case Else
                ' The previous state is saved so the unknown-command branch can restore it.
                boInfo = ShowInfo
                ShowInfo = False ' in every case of the command: show data

                Select Case Cmd

                    Case "ItemChanged"
                        UpdateList_ShowAct()
                        Exit Sub

                    Case "ItemChangedAfterUpdateOrInsert"
                        UpdateList_ShowActAfterUpdateOrInsert()
                        Exit Sub

                    Case "MenuNewContact"
                        DoNew()

                    Case "MenuRefresh"
                        ContactPresenter.RefreshContacts()
                        Show_Act_Contact()

                    Case "MenuRestore"
                        DoDefaultSettings()

                    Case "MenuEditRecord"
                        ' Position 0 edits the whole record through DoEdit; any other position
                        ' edits through DoEditDisp.
                        If ContactPresenter.CurrentDisplayPosition = 0 Then
                            DoEdit()
                        Else
                            DoEditDisp()
                        End If

                    Case "MenuDeleteRecord", "DelContact"
                        DoDelContact()

                    Case "DeleteContactDirect"
                        MakeDelContact()

                    Case "MenuSearch"
                        DoSearchDialog()

                    Case "MenuContinueSearch"
                        ' The busy beep brackets the search, and the Try block lets it stop even
                        ' when the search throws; with a direction that matches neither case it
                        ' just starts and stops.
                        Call Searching_BusyBeepStart()
                        Try
                            Select Case m_SearchDirection
                                Case SearchDirection.SearchForward
                                    DoSearchNext()
                                Case SearchDirection.SearchBackwards
                                    DoSearchPrev()
                            End Select
                        Catch ex As Exception
                        End Try
                        Call Searching_BusyBeepStop()

                    ' Queued by SearchBoxResult to wrap a forward search around to the first
                    ' record.
                    Case "SearchFromFirst"
                        Call Searching_BusyBeepStart()
                        Try
                            Call DoSearchFromFirst()
                        Catch ex As Exception
                        End Try
                        Call Searching_BusyBeepStop()

                    ' Queued by SearchBoxResult to wrap a backwards search around to the last
                    ' record.
                    Case "SearchFromLast"
                        Call Searching_BusyBeepStart()
                        Try
                            Call DoSearchFromLast()
                        Catch ex As Exception
                        End Try
                        Call Searching_BusyBeepStop()

                    ' Queued by the search methods when a search did not return SearchOK.
                    Case "ShowSearchResult"
                        Call DoShowSearchResult()

#Region "Sub Browse Functions"

                    Case "MenuNBFirstRec"
                        ContactPresenter.Navigate("first")

                    Case "MenuNBPrevRec"
                        ContactPresenter.Navigate("prev")

                    Case "MenuNB10PrevRec"
                        ContactPresenter.Navigate("10prev")

                    Case "MenuNBNextRec"
                        ContactPresenter.Navigate("next")

                    Case "MenuNB10NextRec"
                        ContactPresenter.Navigate("10next")

                    Case "MenuNBLastRec"
                        ContactPresenter.Navigate("last")

                    Case "MenuNB5FieldsLeft"
                        ContactPresenter.Navigate("5left")

                    Case "MenuNB5FieldsRight"
                        ContactPresenter.Navigate("5right")

                    Case "MenuNBFirstField"
                        ContactPresenter.Navigate("home")

                    Case "MenuNBLastField"
                        ContactPresenter.Navigate("end")

                    Case "MenuNBOneFieldLeft"
                        ContactPresenter.Navigate("left")

                    Case "MenuNBOneFieldRight"
                        ContactPresenter.Navigate("right")

#End Region 'Sub Browse Functions

#Region "Data"

                    Case "MenuSelectMaskProfile"
                        DoSelectMaskProfile()

                    Case "MenuDisplayMasterMaskNext"
                        DoDisplayMasterMaskNext()

                    Case "MenuDisplayMasterMaskPrevious"
                        DoDisplayMasterMaskPrevious()

                    Case "MenuFavoriteSettings_Load"
                        DoFavoriteSettingsLoad()

                    Case "MenuSelectSortOrder"
                        DoMaskSort()

                    Case "MenuSelectFilter"
                        DoSelectFilter()

                    Case "MenuNoFilter"
                        DoNoFilter()

                    Case "MenuFieldNames"
                        DoFieldNamesManagement()

                    Case "MenuGotoContactOnSortPosition"
                        DoGotoContactOnSortPosition()

                    Case "MenuSearchSortStringStartsWith"
                        DoSearchStartsWith()

#Region "ConnectionData"

                    Case "MenuTransferEmailAddress"
                        DoTransferEmailAddress()

                    Case "MenuReturnToEmailWithoutAddress"
                        DoReturnToEmailWithoutAddress()

                    Case "MenuDialNumber"
                        DoDialPhoneNumbers(Connection.AppConnectionDial.enDialTyp.Dial)


                    Case "MenuGenerateTones"
                        DoDialPhoneNumbers(Connection.AppConnectionDial.enDialTyp.Tones)

                    Case "MenuSendSMS"
                        DoDialPhoneNumbers(Connection.AppConnectionDial.enDialTyp.SendSMS)

#End Region 'ConnectionData

#Region "Datenaustausch"

                    Case "MenuWriteContactDataInCSVFile"
                        DoWriteContactDataInCSVFileDialog()

                    Case "MakeWriteContactDataInCSVFile"
                        DoWriteContactDataInCSVFile()

                    Case "MenuImportDialog"
                        DoMenuImportDialog()

                    Case "MakeImportAllVCardFilesInFolder"
                        DoImportAllVCardFilesInFolder()

                    Case "MakeImportVCardFileWithOneOrManyVCards"
                        DoImportVCardFileWithOneOrManyVCards()


                    Case "MakeExportAllVCardFilesInFolder"
                        DoExportAllVCardFilesInFolder()

                    Case "MakeExportVCardFileWithOneOrManyVCards"
                        DoExportVCardFileWithOneOrManyVCards()

                    Case "MenuExportDialog"
                        DoMenuExportDialog()

                    Case "MenuSaveContactDatabase"
                        DoSaveContactDatabaseDialog()

                    Case "MenuWriteContactDataInXMLFile"
                        DoWriteContactDataInXMLFileDialog()

                    Case "MakeWriteContactDataInFile"
                        DoWriteContactDataInXMLFile()

                    Case "MenuReadContactDataInXMLFile"
                        DoReadContactDataInXMLFileDialog()

                    Case "MakeReadContactDataFromFile"
                        DoReadContactDataInXMLFile()

                        ' added 8.12.2011:
                    Case "PrevNoSpeech"
                        ' Queued by device key D1 in FormReader_ON_DeviceKey; D3 queues the
                        ' forward counterpart below.
                        ContactPresenter.Navigate("prevNS")

                    Case "NextNoSpeech"
                        ContactPresenter.Navigate("nextNS")

                    Case "MenuSpeakDisplayDetailMaskFields"
                        Call SpeakDisplayDetailMaskFields()

                    Case "SpeakLocalizeAutomaticSpeechTxtDisplay"
                        ' Queued once by FormReader_ON_SpeechOut after shown data was spoken while
                        ' m_boSpeakLocalizeAutomaticSpeechTxtDisplay was set.
                        Call DoSpeakLocalizeAutomaticSpeechTxtDisplay()

#End Region 'Datenaustausch

#End Region 'Data

                    Case Else
                        ' An unknown name is shown in the form caption, for instance "NOT
                        ' FOUND:MenuFoo!".
                        Me.Text = "NOT FOUND:" & Cmd & "!"
                        ShowInfo = boInfo

                End Select
        End Select

    End Sub     'DoCommand ( command)

#End Region 'DoCommand


#Region "FormReader"

    ''' <summary>
    ''' Maps device key D1 to the previous and D3 to the next record without speech; only these two
    ''' are marked as consumed, other keys are left to the reader's own handling.
    ''' </summary>
    Private Sub FormReader_ON_DeviceKey(ByVal c As FormReader.clsControl, ByVal ie As Keyboard.clsDeviceKeys, ByRef Consumed As Boolean) Handles FormReader.ON_DeviceKey
        Select Case ie.DeviceKeyString.Replace("B90", "B9")
            Case "D1"
                AddCommand("PrevNoSpeech")
                Consumed = True
            Case "D3"
                AddCommand("NextNoSpeech")
                Consumed = True
        End Select
    End Sub     ' ON_DeviceKey

    Private Sub FormReader_ON_NeedDescription(ByVal C As FormReader.clsControl) Handles FormReader.ON_NeedDescription
        ' Controls are matched by position text "Left:Top"; a control at the same coordinates as
        ' txtDisplay (for example both at "0:24") gets empty braille and speech descriptions.
        If C.C.Left.ToString & ":" & C.C.Top.ToString = txtDisplay.Left.ToString & ":" & txtDisplay.Top.ToString Then
            C.BRLDescription = ""
            C.SPCDescription = ""
        End If
    End Sub

    ''' <summary>
    ''' Builds the spoken text. While a message box is focused the application name is put in front
    ''' of its content. A label of "AppContactsSpeechOut" only clears the label. Otherwise content
    ''' is rebuilt from SpeakList, each entry followed by a space, with the first "ShownData"
    ''' replaced by txtSpeech.Text; for entries ShownData, "x", ShownData the result is
    ''' txtSpeech.Text plus " x  ".
    ''' </summary>
    Private Sub FormReader_ON_SpeechOut(ByVal C As FormReader.clsControl, ByRef content As String, ByRef label As String, ByRef ContentSpeechControl As ParserControl) Handles FormReader.ON_SpeechOut      'evtl. an frmReader angefügt
        Dim blSpokeShownData As Boolean
        Dim strSpeakListElement As String

        If FormReader.IsFocusedElementMessage Then
            ' Modus: MsgBox !!
            ' Text "Adressen.." + zusätzlich die Meldung lesen
            content = Strings.txt_ApplicationContacts & " " & content
        Else
            blSpokeShownData = False

            If label = "AppContactsSpeechOut" Then
                label = ""
            Else
                content = ""
                label = ""
                For Each strSpeakListElement In SpeakList
                    If strSpeakListElement = "ShownData" Then
                        If blSpokeShownData = False Then
                            content = content & txtSpeech.Text
                            blSpokeShownData = True
                        End If
                    Else
                        content = content & strSpeakListElement
                    End If
                    content = content & " "
                Next

                ' Localisation is announced once: the flag is cleared and the command queued only
                ' when shown data was actually part of this output.
                If blSpokeShownData AndAlso m_boSpeakLocalizeAutomaticSpeechTxtDisplay Then
                    m_boSpeakLocalizeAutomaticSpeechTxtDisplay = False
                    AddCommand("SpeakLocalizeAutomaticSpeechTxtDisplay")
                End If
                ' Emptied after use so each queued entry is spoken only once.
                SpeakList.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For txtDisplay the second braille text is cleared while S is passed through unchanged.
    ''' </summary>
    Private Sub FormReader_ON_BrailleOut(ByVal C As FormReader.clsControl, ByRef S As String, ByRef A As String) Handles FormReader.ON_BrailleOut
        If C.C Is txtDisplay Then
            A = ""
            Return
        End If
    End Sub

#End Region 'FormReader


    ''' <summary>
    ''' Re-presents and announces the current contact only when the reader's menu was closed by the
    ''' user; otherwise nothing happens.
    ''' </summary>
    Private Sub FormReader_ON_MenuClosedEventHandler(ByVal manually As Boolean) Handles FormReader.ON_MenuClosed
        If manually Then
            ' Rückkehr in die Anwendung
            ' eventuell die Ansage des aktuellen Datensatzes
            Show_Act_Contact()
        End If
    End Sub


End Class
