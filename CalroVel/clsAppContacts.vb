#Region " Imports"
Imports ProntoMobileClientMobileSystemSpecific.Controls
Imports ProntoMobileClientMobileSystemSpecific.Forms
Imports ProntoMobileClientMobileSystemSpecific.Data
Imports ProntoMobileClientMobileSystemSpecific.SendSms
Imports ProntoMobileClientMobileSystemSpecific.Buttons
Imports ProntoMobileClientMobileSystemSpecific.Reader
Imports ProntoMobileClientMobileSystemSpecific
Imports ProntoBasicAppsCommonData
#End Region

Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this field is WithEvents, assigning a new reader moves every Handles binding to the
    ''' new instance, and setting it to Nothing detaches them. A reader kept only in some other
    ''' variable no longer delivers events here.
    ''' </summary>
    Dim WithEvents FormReader As Pronto.FormReader ' The Formreader handles bothe sides of the form and their interaction
    Dim WithEvents AppManager As Pronto.AppManager ' Manager for opening other Apps

    ''' <summary>
    ''' For the Handles clauses of this class to receive a dialog's events, the new instance must be
    ''' assigned to this field itself, not only to a local variable.
    ''' </summary>
    Private WithEvents objfrmSelectMaskProfile As frmSelectMask

    Private WithEvents objfrmSelectFieldNames As frmSelectFieldNames

    Private WithEvents objfrmSort As frmSort

    ''' <summary>
    ''' The four selection dialogs share one form type, but each has its own WithEvents field. A
    ''' Handles clause names the field, so its handler fires only for the dialog opened through that
    ''' field. Reusing one field for two of these purposes would send both dialogs' events to the
    ''' same handlers.
    ''' </summary>
    Private WithEvents objformMaskType As frmSelectType

    Private WithEvents objformListType As frmSelectType

    Private WithEvents objformEditType As frmSelectType

    Private WithEvents objformSortType As frmSelectType

    Private WithEvents objformSpeechType As frmSelectSpeechFields

    Private WithEvents objformFilterType As frmSelectFilter

    Private WithEvents objformEditContact As frmEditContact

    Private WithEvents objformSearch As frmSearch

    Private WithEvents objformSelectPhoneNumber As frmSelectPhoneNumber

    Private WithEvents objformSelectEmailAddress As frmSelectEmailAddress

    Private WithEvents objfrmGotoContact As frmGotoContact

    Private WithEvents objfrmSearchStartsWith As frmSearchStartsWith

    Private WithEvents objfrmWriteContactDataInCSVFile As frmWriteContactDataInCSVFile



    'Declaration of the Strings class containing all special definitions and constants for this app.
    ' Strings contains only Const declarations.
    Dim Strings As clsContactStrings

    ' Some private variables needed at HandleUpDownArrowKeys and related subs for auto roll up and down of descriptions
    Dim SpeakList As ArrayList
    ' This private variables stores the difference in number of speech items between left and right side
    Dim SpeechOutDifferent As Integer
    ''' <summary>
    ''' Enum fields start at the member whose value is zero until they are assigned.
    ''' </summary>
    Dim SpeechFieldMode As SPFieldModes
    Dim BrailleFieldMode As BRFieldModes

    Dim MyCaption As String
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. The &amp; operator treats Nothing as
    ''' empty, but calling a member such as Length on it throws.
    ''' </summary>
    Dim SpeakStr As String
    Dim NoneFound As Boolean

    'This private variables stores the current direction in a Extended Search action
    Dim m_SearchDirection As SearchDirection

    ''' <summary>
    ''' for function WriteContactDataInCSVFileDialog, storage place for return values from frmWriteContactDataInCSVFile_DialogWindowForRecipientsList , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_WriteContactDataInCSVFile_ContactSelectionTyp As String


    ''' <summary>
    ''' for function WriteContactDataInCSVFileDialog, storage place for return values from frmWriteContactDataInCSVFile_DialogWindowForRecipientsList , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_WriteContactDataInCSVFile_ContactDataFieldsTyp As String

    ''' <summary>
    ''' for function WriteContactDataInCSVFileDialog, storage place for return values from frmWriteContactDataInCSVFile_DialogWindowForRecipientsList , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_WriteContactDataInCSVFile_FileNameAndPath As String

    ''' <summary>
    ''' for function ExportContactDataInFileOrFolder, storage place for return values from frmWriteOrReadContactDataInXMLFile , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ReadOrWriteContactDataInXMLFile_FileNameAndPath As String


    ''' <summary>
    ''' for function WriteContactDataInCSVFileDialog, storage place for return values from frmWriteOrReadContactDataInXMLFile , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ImportOrExportContactDataInFileOrFolder_FileNameAndPath As String


    ''' <summary>
    ''' for function ExportContactDataInFileOrFolder, storage place for return values from frmWriteOrReadContactDataInXMLFile , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ImportOrExportContactDataInFileOrFolder_Delete As Boolean


    ''' <summary>
    ''' for function WriteContactDataInCSVFileDialog, storage place for return values from frmWriteOrReadContactDataInXMLFile , only used to communicate with background thread
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ImportOrExportContactDataInFileOrFolder_ContactSelectionTyp As String

    Dim SResult As SearchResult

#Region "Localization"
    'Next functions are necessary to read the matching strings that are localized and stored in the *.dll.
    'They are called from the key commands controls in order to receive the string that belongs to 
    'the command of the key. This is the only necessary localization in order to be able to speak all
    'app commands in all languages also on different keyboard layouts.
    'Starting with the app version 4.2.5, also textstrings that are displayed on the screen or used as automatic
    'speech (for example in Contacts: LabelDisplay, "Edits", LabelSortKeys "Named etc.) are dynamic localized.
    'To identify the strings that need to be localized, search for "Localize" in the app.
    'These Form duplicates are necessary only to enable the fact that the keycombinations can be
    'configured, listed and speakable on the different resource dlls. On the current system, both
    'are equal. On a kiosk system, the configurable form is optimized for the configuration work
    'including speakable elements as a standard PC screen.

    ''' <summary>
    ''' read m_strLocalized.. for storing the automatic speech localized .txt_display string for access from formreader and further functions, only state within this variable, on change, add code for using then changed localized news input
    ''' </summary>
    ''' <remarks></remarks>
    Private m_strLocalizeAutomaticSpeechTxtDisplay As String
#End Region

#Region "Window Declarations"

    Friend WithEvents MenuSelectMaskProfile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEmail As MenuItem
    Friend WithEvents MenuTransferEmailAddress As MenuItem
    Friend WithEvents MenuReturnToEmailWithoutAddress As MenuItem
    Friend WithEvents MenuFieldNames As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSpeakDisplayDetailMaskFields As MenuItem
    Friend WithEvents MenuGotoContactOnSortPosition As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDisplayMasterMaskPrevious As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDisplayMasterMaskNext As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSearchSortStringStartsWith As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBPrev10Rec As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBNext10Rec As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSelectNoFilter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRestore As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFavoriteSettings_Load As System.Windows.Forms.MenuItem
    Friend WithEvents MI_SaveContactDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents MI_Import As System.Windows.Forms.MenuItem
    Friend WithEvents MI_Export As System.Windows.Forms.MenuItem


    ''' <summary>
    ''' Textfield displaying the searchname
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents txtFilterType As Pronto.Controls.TextBox

    ''' <summary>
    ''' Textfield displaying Display-Type
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents txtDisplay As Pronto.Controls.TextBox

    ''' <summary>
    ''' Textfield displaying List Type
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents txtListType As Pronto.Controls.TextBox

    ''' <summary>
    ''' Textfield displaying Sort type
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents txtSortType As Pronto.Controls.TextBox

    ''' <summary>
    ''' Textfield displaying Edit type
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents txtEditType As Pronto.Controls.TextBox

    ''' <summary>
    ''' MainMenu and MenuItem are the classic Windows Forms menu classes. Each item is WithEvents,
    ''' so its Click handler can be bound with a Handles clause.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtSearch As Pronto.Controls.TextBox
    Friend WithEvents txtFilter As Pronto.Controls.TextBox
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNav As System.Windows.Forms.MenuItem
    Friend WithEvents MenuView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExtras As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNewContact As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEditRecord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDeleteRecord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSearch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuContinueSearch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDetails As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSelectSortOrder As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSelectFilter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuGenerateTones As System.Windows.Forms.MenuItem

#End Region
End Class
