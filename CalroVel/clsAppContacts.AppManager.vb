#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region

#Region " Imports "

Imports System.IO
Imports System.Xml.Serialization

Imports Pronto.ERP.Shared
Imports Pronto.ERP.Bll
Imports Pronto.ERP.BO

Imports Pronto.Applications
Imports VSSerializer
Imports System.Collections.Concurrent

#End Region ' Imports

Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

#Region " Definitions "

    ''' <summary>
    ''' Bound once when the form is created, so it always targets this instance's On_ContactData
    ''' handler.
    ''' </summary>
    Dim m_Del_ContactData As Connection.Del_ContactData = AddressOf On_ContactData

    ''' <summary>
    ''' Starts False; a menu click from the app manager resets the e-mail mode before the form is
    ''' shown.
    ''' </summary>
    Dim m_EMailContactDataModus As Boolean = False
    Dim m_EMailContactDataTyp As String = "" 'New_Mail and New_SMS 

    Public CommandList As New ArrayList

    ''' <summary>IO Directory for a User when Using VeDirect AppData Path</summary>
    Public VeDirectPathToAppNameDirectory As String

    ''' <summary>
    ''' 0=nor search, 1= prev, 2=next, 
    ''' used to decide if the masterlist record is copied bak to the 
    ''' Detail or displayed list
    ''' </summary>
    Public m_intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask As Integer _
        = 0 '0=nor search, 1= prev, 2=next

    Public ShowInfo As Boolean = False
    Public IsActive As Boolean = False

    ''' <summary>
    ''' Defaults to True until other code changes it.
    ''' </summary>
    Public ActivatedFromExtern As Boolean = True

    Dim m_boSpeakLocalizeAutomaticSpeechTxtDisplay As Boolean = True

    Private WithEvents objfrmWriteContactDataInXMLFile As frmWriteContactDataInXMLFile
    Private WithEvents objfrmSaveContactDatabaseAs As frmSaveContactDatabaseAs
    Private WithEvents objfrmImport As frmImport
    Private WithEvents objfrmExport As frmExport
    Private WithEvents ContactPresenter As clsContactPresenter
#End Region ' Definitions

#Region " Form "

    ''' <summary>
    ''' InitializeComponent must run before MyNew, so the designer controls and menus already exist
    ''' when the form's own setup uses them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows.Forms.Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyNew()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        ' Add Any Clean up Code BEFORE This Line
    End Sub

#End Region ' Form

#Region " Form Elements "



    ''' <summary>
    ''' Opening the form from the app manager's menu always clears e-mail mode, so a mail or SMS
    ''' address hand-over is never carried into a normal browse session.
    ''' </summary>
    Private Sub AppManager_On_MenuItemClick(ByVal mi As System.Windows.Forms.MenuItem) Handles AppManager.On_MenuItemClick
        ' Exceptions are swallowed so a failure while showing the form stays inside this handler.
        Try
            EMailContactDataModus = False
            ShowMe()
        Catch ex As Exception
        End Try
    End Sub

#End Region ' Form Element

#Region " Handle AppController and AppManager.On_Suspending "

    ''' <summary>
    ''' The autosave runs only when the general user setting is nonzero; zero turns it off.
    ''' </summary>
    Private Sub AppManager_On_Suspending() Handles AppManager.On_Suspending

        ' Any exception from the save is swallowed, so a failed autosave is silent and the suspend
        ' handling continues.
        Try
            'saving data to ContactData.brc file  at app suspend
            If clsXMLContactUser.SettingContactUserSettingsGeneral.SaveAutoSaveBinContactsDataRecordFileAtSuspend <> 0 Then
                clsDataRecordsMainManager.MakeAutoSaveContactsData(False)
            End If

        Catch ex As Exception
            clsContactSettings.objclsLog.WriteLog("On_Suspending " & ex.Message)
        End Try
        clsContactSettings.objclsLog.EndLog()

    End Sub

#End Region '

End Class
