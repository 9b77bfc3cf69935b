#Region "Imports"
Imports Pronto.AppManager.MenuSection
Imports Pronto.Controls
Imports Pronto.Lib
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Threading
Imports ProntoVcard
Imports VSSerializer
Imports Pronto.Annotations
Imports Pronto.Applications.Connection
Imports Pronto.Applications.Connection.Contact

#End Region

Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

#Region "Initialisation related"

    ''' <summary>
    ''' Builds the form's state in a fixed order. Any exception not caught by an inner Try ends the
    ''' whole sequence and is passed on, so the start fails rather than leave later steps undone.
    ''' </summary>
    Private Sub MyNew()
        ' Each step relies on state set by the steps above it. The outer Catch uses a bare Throw,
        ' which keeps the original stack trace, so the caller sees the first failure from any step
        ' that has no Try of its own.
        Try
            ' Deactivate is wired by hand here, while Activated and Closing use Handles clauses
            ' below. OnMyDeactivate disables the command timer, and AppContacts_Activated turns it
            ' back on.
            AddHandler Me.Deactivate, AddressOf OnMyDeactivate

            ' The AppManager must exist before AddMenuItem is called on it in the next step.
            Me.AppManager = New Pronto.AppManager(Me)

            ' Add our specific menu
            Me.AppManager.AddMenuItem("Address book d+B9B7B8", Pronto.AppManager.MenuSection.tools, 1000)

            PoomMinDate = PoomMinDate

            ' AppContacts_Activated appends the caption to SpeakList, so the list has to exist
            ' before the form is first activated.
            SpeakList = New ArrayList

            ' Load the localized strings
            Strings = New clsContactStrings

            ' FormReader is created before every step that uses it: the two localization calls
            ' here and InitSettings, which passes it on to the mask profile, language and
            ' definition setup.
            FormReader = New Pronto.FormReader(Me, False)
            FormReader.LocalizeControls("CONTACT.XML", Nothing)
            FormReader.LocalizeStrings(Strings, "CONTACT.XML", "")
            ' MyCaption is read after LocalizeControls, so it holds the localized form text rather
            ' than the designer value "Kontakte". It is later queued for speech on activation and
            ' assigned as the vCard folder value.
            MyCaption = Me.Text

            Try

                ' Stores the localized AutoSpeech text of txtDisplay in a field and blanks it on
                ' the control. If no localization data exists, the failure is ignored and start-up
                ' continues.
                m_strLocalizeAutomaticSpeechTxtDisplay = Me.FormReader.LocalisationData(Me.txtDisplay).AutoSpeech
                ' If reading the AutoSpeech text throws, this line is skipped as well, and the
                ' field keeps whatever value it had before.
                Me.FormReader.LocalisationData(Me.txtDisplay).AutoSpeech = ""

            Catch expt As Exception

            End Try

            ' The helper dialogs are created once here and kept in fields, so later menu actions
            ' reuse the same instances.
            objfrmSelectMaskProfile = New frmSelectMask()
            objfrmSelectFieldNames = New frmSelectFieldNames()
            objfrmGotoContact = New frmGotoContact()

            objfrmSort = New frmSort()
            objfrmSearchStartsWith = New frmSearchStartsWith()
            objfrmWriteContactDataInCSVFile = New frmWriteContactDataInCSVFile()
            objfrmWriteContactDataInXMLFile = New frmWriteContactDataInXMLFile()
            objfrmSaveContactDatabaseAs = New frmSaveContactDatabaseAs()
            objfrmImport = New frmImport()
            objfrmExport = New frmExport()

            'InitSettings first!
            NoneFound = False

            ' InitSettings needs FormReader from above. It runs before the records manager init
            ' and before the presenter is created.
            InitSettings()

            'Init Activity
            clsDataRecordsMainManager.Init_clsDataRecordsMainManager()

            ' The presenter is created only after the settings and the records manager are
            ' initialised. SetPresenterSettings and PrepareLines below both call into it.
            ContactPresenter = New clsContactPresenter()

            ' Import and export state starts with an empty path and selection type, and with
            ' Delete set to True.
            m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath = ""
            m_ImportOrExportContactDataInFileOrFolder_ContactSelectionTyp = ""
            m_ImportOrExportContactDataInFileOrFolder_Delete = True

            ' Both are cleared before PrepareLines, so the designer placeholder text "txtSearch"
            ' is never in place when the lines are first built.
            txtSearch.Text = ""
            Me.txtFilter_Text = ""


            ' User settings must be loaded before they are passed to the presenter, and both
            ' before PrepareLines builds the lines.
            LoadUserSettings()

            ' This needs both the presenter created above and the settings loaded by
            ' LoadUserSettings.
            SetPresenterSettings()

            ' Load the datasets
            ContactPresenter.PrepareLines()

            ' If assigning the vCard folder throws, the sync registration is skipped. Either
            ' failure is ignored, so start-up goes on.
            Try 'if Outer Core App is not active

                ProntoVCard.vCardConst.sstrOwnVCFFolder = MyCaption

                Call RecieveAndHandleSyncResult_Register()

            Catch ex As Exception

            End Try


            ' Has its own Try so that a failed sync registration above does not prevent this
            ' registration.
            Try

                ' register ContactData By Pronto Core
                Pronto.Applications.Connection.AppConnectionContactData.RegisterContactData(m_Del_ContactData)

            Catch ex As Exception

            End Try


            ' Each level check has its own Try, so an exception in one check does not stop the
            ' later ones.
            Try
                ' Log marker files are checked from lowest to highest level, so if several exist
                ' the last match wins; with all three present intWriteLog ends as 3.
                If System.IO.File.Exists(Pronto.Strings.Pathes.User & "\Contacts_Log_Level_Basic.xml") Then
                    clsContactSettings.intWriteLog = 1
                End If
            Catch ex As Exception

            End Try


            Try
                ' This is checked after Basic. If only the Basic and CaseExt files exist,
                ' intWriteLog moves from 1 to 2 here and stays at 2.
                If System.IO.File.Exists(Pronto.Strings.Pathes.User & "\Contacts_Log_Level_CaseExt.xml") Then
                    clsContactSettings.intWriteLog = 2
                End If
            Catch ex As Exception

            End Try


            Try
                If System.IO.File.Exists(Pronto.Strings.Pathes.User & "\Contacts_Log_Level_All.xml") Then
                    clsContactSettings.intWriteLog = 3
                End If
            Catch ex As Exception

            End Try


            Try
                ' Logging starts only after all marker checks, so it starts once, at the final
                ' level; with no marker file this is skipped.
                If clsContactSettings.intWriteLog >= 1 Then
                    clsContactSettings.objclsLog.StartLog()
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ' Load the settings file
    Private Sub InitSettings()

        ' init contact mask profiles
        clsContactSettings.Init_ContactMaskProfiles(FormReader)

        ' init ContactLang Settings
        clsXMLContactLang.Init()
        ' Localization runs after clsXMLContactLang.Init and uses the same FormReader that set up
        ' the mask profiles just before.
        clsXMLContactLang.Localize_ContactLang(FormReader)

        clsXMLContactDef.Init(FormReader)

        'init contactuserselected

        clsXMLContactUser.Init()


        ' read contactuserselected
        clsXMLContactUser.Read_ContactUserSelected()

        ' read ContactSettingsGeneral
        clsXMLContactUser.Read_ContactSettingsGeneral()


    End Sub
#End Region


#Region "Functions"

#Region "General"

    Private Sub AppContacts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Activated

        ' A Static local keeps its value across calls, so only the first activation jumps to the
        ' first record.
        Static bFirstActivation As Boolean = True

        ' Later activations keep the current record instead of jumping back to the first one.
        If bFirstActivation Then
            bFirstActivation = False
            ' Read the first record
            Me.ContactPresenter.Navigate("first")
        End If

        ' Announce ourself
        If ActivatedFromExtern Then   ' update speechlist outside
            ' Each announced activation adds one more entry to SpeakList, even if entries from
            ' earlier activations are still in the list.
            Me.SpeakList.Add(Me.MyCaption)
        Else
            ' When the flag is False, this activation is not announced but later ones are.
            ActivatedFromExtern = True
        End If

        ' This runs on every activation, so the shown contact is refreshed each time the form
        ' becomes active again.
        Me.Show_Act_Contact()

        ' IsActive is set True here and False in OnMyDeactivate, so it follows the form's
        ' activation state.
        IsActive = True
        ' Commands queued while inactive run only after reactivation, since deactivation disables
        ' the timer.
        If CommandList.Count > 0 Then Me.CommandTimer.Enabled = True

    End Sub


    Private Sub OnMyDeactivate(ByVal sender As Object, ByVal e As System.EventArgs)

        IsActive = False

        m_boSpeakLocalizeAutomaticSpeechTxtDisplay = True

        ' While the form is inactive, queued commands stay in CommandList. AppContacts_Activated
        ' enables the timer again only when that list is not empty.
        Me.CommandTimer.Enabled = False

    End Sub

    ' set the app closing flag for the subboxes so they should also close
    Private Sub SetAppClosing(ByVal objForm As frmSelectType)
        ' A dialog that was never opened leaves its field as Nothing, and closing it is then
        ' skipped.
        If objForm IsNot Nothing Then
            objForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only the edit dialog gets AppClosing set before Close; the other overloads just close.
    ''' </summary>
    Private Sub SetAppClosing(ByVal objForm As frmEditContact)
        'set the app closing flag for the subboxes so they should also close
        If objForm IsNot Nothing Then
            ' AppClosing is set before Close because Close raises the form's closing events at
            ' once, and those events must already see the flag.
            objForm.AppClosing = True
            objForm.Close()
        End If
    End Sub

    Private Sub SetAppClosing(ByVal objForm As frmSelectFilter)
        ' set the app closing flag for the subboxes so they should also close
        If objForm IsNot Nothing Then
            objForm.Close()
        End If
    End Sub


    ''' <summary>
    ''' Which SetAppClosing overload runs is fixed at compile time by each field's declared type.
    ''' This handler never sets e.Cancel, so it never stops the main form from closing.
    ''' </summary>
    Private Sub AppContacts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles Me.Closing


        'set the app closing flag for the subboxes so they should also close

        SetAppClosing(objformListType)
        SetAppClosing(objformEditType)
        SetAppClosing(objformSortType)
        SetAppClosing(objformFilterType)

        SetAppClosing(objformEditContact)

    End Sub
#End Region

#Region "Delete Contact"

    ''' <summary>
    ''' Only Yes deletes; No and any other result just return the form to the front.
    ''' </summary>
    Private Sub frmAskDelete_done(ByVal result As System.Windows.Forms.DialogResult)

        Select Case result

            Case Windows.Forms.DialogResult.Yes

                MakeDelContact()

            Case Windows.Forms.DialogResult.No

        End Select
        ' This runs after the delete for every dialog result, so the form returns to the front
        ' whether or not a contact was deleted.
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Deletes the current contact and, if enabled, refreshes the automatic backup. All steps
    ''' between the busy beep start and stop catch their own exceptions, so the beep is always
    ''' stopped.
    ''' </summary>
    Private Sub MakeDelContact()

        ' first check Contact UserSetting SortFunctionTyp

        Dim strSortFunctionTyp As String


        ' The beep starts before the sort setting is read, so it covers the delete, the display
        ' refresh and the backup.
        Pronto.Audio.BusyBeep_Start(ThreadPriority.Highest, "Progress.wav", False)

        Try

            ' The setting is read fresh on every delete, so a change of sort type applies to the
            ' next deletion. For example, "1" selects DeleteContactMySort, while "0" or "" falls
            ' through to DeleteContact.
            strSortFunctionTyp = clsXMLContactUser.Get_ContactUserSelected("SORTFUNCTIONTYP")

            ' "1" selects the PowerSort delete; any other value, including an empty one, uses the
            ' standard delete.
            Select Case strSortFunctionTyp


                Case "1"   ' Contact PowerSort 

                    Me.ContactPresenter.DeleteContactMySort()

                Case Else   ' Standard SortFunctionTyp


                    ContactPresenter.DeleteContact()

            End Select

            ' With its own Try, a failure to refresh the display is swallowed here and does not
            ' count as a delete failure in the outer Catch.
            Try

                Me.Show_Act_Contact()

            Catch ex As Exception

            End Try

        Catch expt As Exception

        End Try

        ' update Last Autosave-Contact Backup GoTo Original-Contact Folder
        Try

            ' Runs even when the delete above failed, because it sits outside that Try.
            If clsXMLContactUser.SettingContactUserSettingsGeneral.SaveAutoSaveBinContactsDataRecordFileAtDataChanged Then

                ' The backup runs only when the general user setting for autosave on data change
                ' is on. An exception here is logged under the method name, unlike the silent
                ' catches above.
                Call clsDataRecordsMainManager.MakeAutoSaveContactsData(False)

            End If

        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("MakeDelContact " & ex.Message)

        End Try


        Pronto.Audio.BusyBeep_Stop(False)

    End Sub


#End Region

#End Region

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtFilterType = New Pronto.Controls.TextBox()
        Me.txtDisplay = New Pronto.Controls.TextBox()
        Me.txtListType = New Pronto.Controls.TextBox()
        Me.txtSortType = New Pronto.Controls.TextBox()
        Me.txtEditType = New Pronto.Controls.TextBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuFile = New System.Windows.Forms.MenuItem()
        Me.MenuNewContact = New System.Windows.Forms.MenuItem()
        Me.MenuEditRecord = New System.Windows.Forms.MenuItem()
        Me.MenuRefresh = New System.Windows.Forms.MenuItem()
        Me.MI_SaveContactDatabase = New System.Windows.Forms.MenuItem()
        Me.MI_Import = New System.Windows.Forms.MenuItem()
        Me.MI_Export = New System.Windows.Forms.MenuItem()
        Me.MenuWriteContactDataInXMLFile = New System.Windows.Forms.MenuItem()
        Me.MenuReadContactDataInXMLFile = New System.Windows.Forms.MenuItem()
        Me.MenuEdit = New System.Windows.Forms.MenuItem()
        Me.MenuDeleteRecord = New System.Windows.Forms.MenuItem()
        Me.MenuSearch = New System.Windows.Forms.MenuItem()
        Me.MenuContinueSearch = New System.Windows.Forms.MenuItem()
        Me.MenuNav = New System.Windows.Forms.MenuItem()
        Me.MenuNBFirstRec = New System.Windows.Forms.MenuItem()
        Me.MenuNBPrev10Rec = New System.Windows.Forms.MenuItem()
        Me.MenuNBPrevRec = New System.Windows.Forms.MenuItem()
        Me.MenuNBNextRec = New System.Windows.Forms.MenuItem()
        Me.MenuNBNext10Rec = New System.Windows.Forms.MenuItem()
        Me.MenuNBLastRec = New System.Windows.Forms.MenuItem()
        Me.MenuNBFirstField = New System.Windows.Forms.MenuItem()
        Me.MenuNB5FieldsLeft = New System.Windows.Forms.MenuItem()
        Me.MenuNBOneFieldLeft = New System.Windows.Forms.MenuItem()
        Me.MenuNBOneFieldRight = New System.Windows.Forms.MenuItem()
        Me.MenuNB5FieldsRight = New System.Windows.Forms.MenuItem()
        Me.MenuNBLastField = New System.Windows.Forms.MenuItem()
        Me.MenuGotoContactOnSortPosition = New System.Windows.Forms.MenuItem()
        Me.MenuSearchSortStringStartsWith = New System.Windows.Forms.MenuItem()
        Me.MenuView = New System.Windows.Forms.MenuItem()
        Me.MenuSelectMaskProfile = New System.Windows.Forms.MenuItem()
        Me.MenuDisplayMasterMaskNext = New System.Windows.Forms.MenuItem()
        Me.MenuDisplayMasterMaskPrevious = New System.Windows.Forms.MenuItem()
        Me.MenuFavoriteSettings_Load = New System.Windows.Forms.MenuItem()
        Me.MenuSelectSortOrder = New System.Windows.Forms.MenuItem()
        Me.MenuSelectFilter = New System.Windows.Forms.MenuItem()
        Me.MenuSelectNoFilter = New System.Windows.Forms.MenuItem()
        Me.MenuFieldNames = New System.Windows.Forms.MenuItem()
        Me.MenuRestore = New System.Windows.Forms.MenuItem()
        Me.MenuExtras = New System.Windows.Forms.MenuItem()
        Me.MenuDetails = New System.Windows.Forms.MenuItem()
        Me.MenuSpeakDisplayDetailMaskFields = New System.Windows.Forms.MenuItem()
        Me.MenuGenerateTones = New System.Windows.Forms.MenuItem()
        Me.MenuDialNumber = New System.Windows.Forms.MenuItem()
        Me.MenuSendSMS = New System.Windows.Forms.MenuItem()
        Me.MenuEmail = New System.Windows.Forms.MenuItem()
        Me.MenuTransferEmailAddress = New System.Windows.Forms.MenuItem()
        Me.MenuReturnToEmailWithoutAddress = New System.Windows.Forms.MenuItem()
        Me.LabelDisplay = New System.Windows.Forms.Label()
        Me.LabelEdits = New System.Windows.Forms.Label()
        Me.LabelSortkeys = New System.Windows.Forms.Label()
        Me.LabelSearchkeys = New System.Windows.Forms.Label()
        Me.txtSearch = New Pronto.Controls.TextBox()
        Me.LabelSearch = New System.Windows.Forms.Label()
        Me.txtFilter = New Pronto.Controls.TextBox()
        Me.txtSpeech = New Pronto.Controls.TextBox()
        Me.txtSpeechType = New Pronto.Controls.TextBox()
        Me.edtBrlField = New Pronto.Controls.TextBox()
        Me.CommandTimer = New System.Windows.Forms.Timer()
        Me.SuspendLayout()
        '
        'txtFilterType
        '
        Me.txtFilterType.Enabled = False
        Me.txtFilterType.Location = New System.Drawing.Point(152, 80)
        Me.txtFilterType.Name = "txtFilterType"
        Me.txtFilterType.Size = New System.Drawing.Size(144, 23)
        Me.txtFilterType.TabIndex = 12
        Me.txtFilterType.Text = "[LastName] &>= $, and [LastName] < +"
        '
        'txtDisplay
        '
        Me.txtDisplay.Location = New System.Drawing.Point(0, 140)
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.ReadOnly = True
        Me.txtDisplay.Size = New System.Drawing.Size(296, 23)
        Me.txtDisplay.TabIndex = 13
        Me.txtDisplay.Text = "txtDisplay"
        '
        'txtListType
        '
        Me.txtListType.Enabled = False
        Me.txtListType.Location = New System.Drawing.Point(0, 40)
        Me.txtListType.Name = "txtListType"
        Me.txtListType.Size = New System.Drawing.Size(80, 23)
        Me.txtListType.TabIndex = 4
        Me.txtListType.Text = "23,33,31,25,29"
        '
        'txtSortType
        '
        Me.txtSortType.Enabled = False
        Me.txtSortType.Location = New System.Drawing.Point(0, 80)
        Me.txtSortType.Name = "txtSortType"
        Me.txtSortType.Size = New System.Drawing.Size(144, 23)
        Me.txtSortType.TabIndex = 14
        Me.txtSortType.Text = "[PRONTODISPLAY]"
        '
        'txtEditType
        '
        Me.txtEditType.Enabled = False
        Me.txtEditType.Location = New System.Drawing.Point(152, 40)
        Me.txtEditType.Name = "txtEditType"
        Me.txtEditType.Size = New System.Drawing.Size(144, 23)
        Me.txtEditType.TabIndex = 3
        Me.txtEditType.Text = "23,33,31,25,29"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuFile)
        Me.MenuItem1.MenuItems.Add(Me.MenuEdit)
        Me.MenuItem1.MenuItems.Add(Me.MenuNav)
        Me.MenuItem1.MenuItems.Add(Me.MenuView)
        Me.MenuItem1.MenuItems.Add(Me.MenuExtras)
        Me.MenuItem1.Text = "Menu"
        '
        'MenuFile
        '
        Me.MenuFile.MenuItems.Add(Me.MenuNewContact)
        Me.MenuFile.MenuItems.Add(Me.MenuEditRecord)
        Me.MenuFile.MenuItems.Add(Me.MenuRefresh)
        Me.MenuFile.MenuItems.Add(Me.MI_SaveContactDatabase)
        Me.MenuFile.MenuItems.Add(Me.MI_Import)
        Me.MenuFile.MenuItems.Add(Me.MI_Export)
        Me.MenuFile.MenuItems.Add(Me.MenuWriteContactDataInXMLFile)
        Me.MenuFile.MenuItems.Add(Me.MenuReadContactDataInXMLFile)
        Me.MenuFile.Text = "&file f+B9B8 "
        '
        'MenuNewContact
        '
        Me.MenuNewContact.Text = "&new contact... n+B9B8"
        '
        'MenuEditRecord
        '
        Me.MenuEditRecord.Text = "&open contact... B9{sc}B9,W5,Q'return'"
        '
        'MenuRefresh
        '
        Me.MenuRefresh.Text = "a&ctualize k+B9B8"
        '
        'MI_SaveContactDatabase
        '
        Me.MI_SaveContactDatabase.Text = "save contact database as ..."
        '
        'MI_Import
        '
        Me.MI_Import.Text = "&Import ..."
        '
        'MI_Export
        '
        Me.MI_Export.Text = "&Export ..."
        '
        'MenuWriteContactDataInXMLFile
        '
        Me.MenuWriteContactDataInXMLFile.Text = "write contacts in file ..."
        '
        'MenuReadContactDataInXMLFile
        '
        Me.MenuReadContactDataInXMLFile.Text = "read contacts from file ..."
        '
        'MenuEdit
        '
        Me.MenuEdit.MenuItems.Add(Me.MenuDeleteRecord)
        Me.MenuEdit.MenuItems.Add(Me.MenuSearch)
        Me.MenuEdit.MenuItems.Add(Me.MenuContinueSearch)
        Me.MenuEdit.Text = "&edit e+B9B8"
        '
        'MenuDeleteRecord
        '
        Me.MenuDeleteRecord.Text = "&delete contact ...B7B9{sc}B97,Q'delete'"
        '
        'MenuSearch
        '
        Me.MenuSearch.Text = "&find... ?+B9B8"
        '
        'MenuContinueSearch
        '
        Me.MenuContinueSearch.Text = "f&ind next 3+B9B8"
        '
        'MenuNav
        '
        Me.MenuNav.MenuItems.Add(Me.MenuNBFirstRec)
        Me.MenuNav.MenuItems.Add(Me.MenuNBPrev10Rec)
        Me.MenuNav.MenuItems.Add(Me.MenuNBPrevRec)
        Me.MenuNav.MenuItems.Add(Me.MenuNBNextRec)
        Me.MenuNav.MenuItems.Add(Me.MenuNBNext10Rec)
        Me.MenuNav.MenuItems.Add(Me.MenuNBLastRec)
        Me.MenuNav.MenuItems.Add(Me.MenuNBFirstField)
        Me.MenuNav.MenuItems.Add(Me.MenuNB5FieldsLeft)
        Me.MenuNav.MenuItems.Add(Me.MenuNBOneFieldLeft)
        Me.MenuNav.MenuItems.Add(Me.MenuNBOneFieldRight)
        Me.MenuNav.MenuItems.Add(Me.MenuNB5FieldsRight)
        Me.MenuNav.MenuItems.Add(Me.MenuNBLastField)
        Me.MenuNav.MenuItems.Add(Me.MenuGotoContactOnSortPosition)
        Me.MenuNav.MenuItems.Add(Me.MenuSearchSortStringStartsWith)
        Me.MenuNav.Text = "&navigate i+B9B8"
        '
        'MenuNBFirstRec
        '
        Me.MenuNBFirstRec.Text = "&first contact B1B2B3{sc}B123,B9123,Q'home'c"
        '
        'MenuNBPrev10Rec
        '
        Me.MenuNBPrev10Rec.Text = "10 contacts back"
        '
        'MenuNBPrevRec
        '
        Me.MenuNBPrevRec.Text = "&previous contact B3 or N-up{sc}B3,B93,W1,Q'up'"
        '
        'MenuNBNextRec
        '
        Me.MenuNBNextRec.Text = "&next contact B6 or N-down{sc}B6,B96,W3,Q'down'"
        '
        'MenuNBNext10Rec
        '
        Me.MenuNBNext10Rec.Text = "10 contacts forward"
        '
        'MenuNBLastRec
        '
        Me.MenuNBLastRec.Text = "las&t contact B4B5B6{sc}B456,B9456,Q'end'c"
        '
        'MenuNBFirstField
        '
        Me.MenuNBFirstField.Text = "f&irst field of contact B1B2{sc}B12,B912,Q'home'"
        '
        'MenuNB5FieldsLeft
        '
        Me.MenuNB5FieldsLeft.Text = "&5 fields left B2{sc}B2,B92,Q'left'c"
        '
        'MenuNBOneFieldLeft
        '
        Me.MenuNBOneFieldLeft.Text = "one field &left B1 or N-left{sc}B1,B91,W2,Q'left'"
        '
        'MenuNBOneFieldRight
        '
        Me.MenuNBOneFieldRight.Text = "one field &right B4 or N-right{sc}B4,B94,W4,Q'right'"
        '
        'MenuNB5FieldsRight
        '
        Me.MenuNB5FieldsRight.Text = "5 fields ri&ght B5{sc}B5,B95,Q'right'c"
        '
        'MenuNBLastField
        '
        Me.MenuNBLastField.Text = "la&st field of contact B4B5{sc}B45,B945,Q'end' "
        '
        'MenuGotoContactOnSortPosition
        '
        Me.MenuGotoContactOnSortPosition.Text = "goto contact on sort position..."
        '
        'MenuSearchSortStringStartsWith
        '
        Me.MenuSearchSortStringStartsWith.Text = "goto display master mask string starts with"
        '
        'MenuView
        '
        Me.MenuView.MenuItems.Add(Me.MenuSelectMaskProfile)
        Me.MenuView.MenuItems.Add(Me.MenuDisplayMasterMaskNext)
        Me.MenuView.MenuItems.Add(Me.MenuDisplayMasterMaskPrevious)
        Me.MenuView.MenuItems.Add(Me.MenuFavoriteSettings_Load)
        Me.MenuView.MenuItems.Add(Me.MenuSelectSortOrder)
        Me.MenuView.MenuItems.Add(Me.MenuSelectFilter)
        Me.MenuView.MenuItems.Add(Me.MenuSelectNoFilter)
        Me.MenuView.MenuItems.Add(Me.MenuFieldNames)
        Me.MenuView.MenuItems.Add(Me.MenuRestore)
        Me.MenuView.Text = "&view v+B9B8"
        '
        'MenuSelectMaskProfile
        '
        Me.MenuSelectMaskProfile.Text = "&mask profile selection... w+B9B8"
        '
        'MenuDisplayMasterMaskNext
        '
        Me.MenuDisplayMasterMaskNext.Text = "&next display master mask m+B9{sc}B9134,Q'm'cs"
        '
        'MenuDisplayMasterMaskPrevious
        '
        Me.MenuDisplayMasterMaskPrevious.Text = "&previous display master mask m+B9B8{sc}B98134,Q'm'c"
        '
        'MenuFavoriteSettings_Load
        '
        Me.MenuFavoriteSettings_Load.Text = "use fa&vorite masks v+B9B8{sc}B981236,Q'v'c"
        '
        'MenuSelectSortOrder
        '
        Me.MenuSelectSortOrder.Text = "s&ort order... o+B9B8"
        '
        'MenuSelectFilter
        '
        Me.MenuSelectFilter.Text = "&filter... t+B9B8"
        '
        'MenuSelectNoFilter
        '
        Me.MenuSelectNoFilter.Text = "no filter"
        '
        'MenuFieldNames
        '
        Me.MenuFieldNames.Text = "field names... "
        '
        'MenuRestore
        '
        Me.MenuRestore.Text = "restore &standard settings... g+B9B8"
        '
        'MenuExtras
        '
        Me.MenuExtras.MenuItems.Add(Me.MenuDetails)
        Me.MenuExtras.MenuItems.Add(Me.MenuSpeakDisplayDetailMaskFields)
        Me.MenuExtras.MenuItems.Add(Me.MenuGenerateTones)
        Me.MenuExtras.MenuItems.Add(Me.MenuDialNumber)
        Me.MenuExtras.MenuItems.Add(Me.MenuSendSMS)
        Me.MenuExtras.MenuItems.Add(Me.MenuEmail)
        Me.MenuExtras.Text = "&tools r+B9B8"
        '
        'MenuDetails
        '
        Me.MenuDetails.Text = "&details ++B9B8"
        '
        'MenuSpeakDisplayDetailMaskFields
        '
        Me.MenuSpeakDisplayDetailMaskFields.Text = "speak display detail mask fields"
        '
        'MenuGenerateTones
        '
        Me.MenuGenerateTones.Text = "genera&te dial tones )+B9B8"
        '
        'MenuDialNumber
        '
        Me.MenuDialNumber.Text = "dial number"
        '
        'MenuSendSMS
        '
        Me.MenuSendSMS.Text = "send SMS"
        '
        'MenuEmail
        '
        Me.MenuEmail.MenuItems.Add(Me.MenuTransferEmailAddress)
        Me.MenuEmail.MenuItems.Add(Me.MenuReturnToEmailWithoutAddress)
        Me.MenuEmail.Text = "email"
        '
        'MenuTransferEmailAddress
        '
        Me.MenuTransferEmailAddress.Enabled = False
        Me.MenuTransferEmailAddress.Text = "transfer email address"
        '
        'MenuReturnToEmailWithoutAddress
        '
        Me.MenuReturnToEmailWithoutAddress.Enabled = False
        Me.MenuReturnToEmailWithoutAddress.Text = "return to email without address"
        '
        'LabelDisplay
        '
        Me.LabelDisplay.Location = New System.Drawing.Point(0, 24)
        Me.LabelDisplay.Name = "LabelDisplay"
        Me.LabelDisplay.Size = New System.Drawing.Size(144, 16)
        Me.LabelDisplay.Text = "Display"
        '
        'LabelEdits
        '
        Me.LabelEdits.Location = New System.Drawing.Point(152, 24)
        Me.LabelEdits.Name = "LabelEdits"
        Me.LabelEdits.Size = New System.Drawing.Size(136, 24)
        Me.LabelEdits.Text = "Edits"
        '
        'LabelSortkeys
        '
        Me.LabelSortkeys.Location = New System.Drawing.Point(0, 64)
        Me.LabelSortkeys.Name = "LabelSortkeys"
        Me.LabelSortkeys.Size = New System.Drawing.Size(144, 16)
        Me.LabelSortkeys.Text = "Sort keys"
        '
        'LabelSearchkeys
        '
        Me.LabelSearchkeys.Location = New System.Drawing.Point(152, 64)
        Me.LabelSearchkeys.Name = "LabelSearchkeys"
        Me.LabelSearchkeys.Size = New System.Drawing.Size(136, 16)
        Me.LabelSearchkeys.Text = "Search keys"
        '
        'txtSearch
        '
        Me.txtSearch.Enabled = False
        Me.txtSearch.Location = New System.Drawing.Point(0, 120)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(144, 23)
        Me.txtSearch.TabIndex = 7
        Me.txtSearch.Text = "txtSearch"
        '
        'LabelSearch
        '
        Me.LabelSearch.Location = New System.Drawing.Point(0, 104)
        Me.LabelSearch.Name = "LabelSearch"
        Me.LabelSearch.Size = New System.Drawing.Size(144, 16)
        Me.LabelSearch.Text = "Search:"
        '
        'txtFilter
        '
        Me.txtFilter.Enabled = False
        Me.txtFilter.Location = New System.Drawing.Point(152, 120)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(144, 23)
        Me.txtFilter.TabIndex = 5
        Me.txtFilter.Text = "txtFilter"
        '
        'txtSpeech
        '
        Me.txtSpeech.Enabled = False
        Me.txtSpeech.Location = New System.Drawing.Point(0, 160)
        Me.txtSpeech.Name = "txtSpeech"
        Me.txtSpeech.ReadOnly = True
        Me.txtSpeech.Size = New System.Drawing.Size(296, 23)
        Me.txtSpeech.TabIndex = 2
        Me.txtSpeech.Text = "txtSpeech"
        '
        'txtSpeechType
        '
        Me.txtSpeechType.Enabled = False
        Me.txtSpeechType.Location = New System.Drawing.Point(80, 40)
        Me.txtSpeechType.Name = "txtSpeechType"
        Me.txtSpeechType.Size = New System.Drawing.Size(64, 23)
        Me.txtSpeechType.TabIndex = 1
        Me.txtSpeechType.Text = "not in use"
        '
        'edtBrlField
        '
        Me.edtBrlField.Enabled = False
        Me.edtBrlField.Location = New System.Drawing.Point(232, 100)
        Me.edtBrlField.Name = "edtBrlField"
        Me.edtBrlField.Size = New System.Drawing.Size(64, 23)
        Me.edtBrlField.TabIndex = 0
        Me.edtBrlField.Text = "not in use"
        '
        'clsAppContacts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.edtBrlField)
        Me.Controls.Add(Me.txtSpeechType)
        Me.Controls.Add(Me.txtSpeech)
        Me.Controls.Add(Me.txtEditType)
        Me.Controls.Add(Me.txtListType)
        Me.Controls.Add(Me.txtFilter)
        Me.Controls.Add(Me.LabelSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.LabelSearchkeys)
        Me.Controls.Add(Me.LabelSortkeys)
        Me.Controls.Add(Me.LabelEdits)
        Me.Controls.Add(Me.LabelDisplay)
        Me.Controls.Add(Me.txtFilterType)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.txtSortType)
        Me.Menu = Me.MainMenu1
        Me.Name = "clsAppContacts"
        Me.Text = "Kontakte"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
