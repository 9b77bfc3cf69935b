' Collects a folder and file name for a contact database file in VCF or XML form and reports the
' result through the Done_SaveContactDatabaseAs event rather than a return value. A caller opens
' it with Start_frmSaveContactDatabaseAs, passing a flag that picks write mode (an existing target
' needs overwrite confirmation) or read mode (the target must already exist). OK runs CheckEntrys,
' which builds the full path into m_strFilePathAndName. If a check shows a message box, the flow
' stops there and resumes only through that box's callback, so a confirmed overwrite raises the
' event later from OverwriteExistingFile_done. Browse opens a folder picker or an open-file dialog
' according to the same flag, and their done events write back into the path and name boxes.
#Region " Option "

Option Strict On
Option Explicit On 
Option Infer On

#End Region

#Region " Imports "

Imports System.Windows.Forms
Imports System.IO

Imports Pronto
Imports Pronto.StandardDialogs

#End Region

Public Class frmSaveContactDatabaseAs

#Region " Public Events "

    ''' <summary>
    ''' Raised with Cancel and an empty path, or with OK and the built path. The third argument
    ''' always carries m_boWriteFile, the mode flag, not the VCF/XML choice.
    ''' </summary>
    Public Event Done_SaveContactDatabaseAs(ByVal result As DialogResult, _
                                        ByVal strFileNameAndPath As String, _
                                        ByVal boWriteXMLFile As Boolean)

#End Region

#Region " Private Types "

    ''' <summary>
    ''' These are default texts; MyNew passes the instance to LocalizeStrings. The two file type
    ''' entries are only list labels: the extension actually appended comes in lowercase from
    ''' GetSelectedFileTyp.
    ''' </summary>
    Private Class SaveContactDatabaseAs_Strings
        Public Msg_FileExistNot As String = "The specified file does not exist!"
        Public Msg_FolderExistNot As String = "The specified folder does not exist!"
        Public Msg_FileNameMissing As String = "Please specify a file name."
        Public Msg_OverwriteExistingFile As String = "The file already exists. Do you want to overwrite it?"
        Public txt_FileTyp_VCF As String = ".VCF"
        Public txt_FileTyp_XML As String = ".XML"
    End Class

#End Region

#Region " Constructor "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        MyNew()

    End Sub

    ''' <summary>
    ''' FormReader must exist before localizing, and strings are localized before the list items are
    ''' added so that the list shows the localized labels. Any exception is swallowed, which can
    ''' leave the form only partly set up.
    ''' </summary>
    Private Sub MyNew()

        Try

            Me.FormReader = New FormReader(Me, False)
            objSaveContactDatabaseAs_Strings = New SaveContactDatabaseAs_Strings

            objfrmSelectFolder = New StandardDialogs.SelectFolderDlg
            objfrmOpenFileDlg = New StandardDialogs.OpenFileDlg

            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)

                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)

                .LocalizeStrings(Me.objSaveContactDatabaseAs_Strings, "CONTACT.XML", "")
            End With

            ' Write mode is the default until Start_frmSaveContactDatabaseAs sets the real mode.
            m_boWriteFile = True

            LB_FileTyp.Items.Add(objSaveContactDatabaseAs_Strings.txt_FileTyp_VCF)
            LB_FileTyp.Items.Add(objSaveContactDatabaseAs_Strings.txt_FileTyp_XML)
            ' The order of the two Add calls must match GetSelectedFileTyp, which treats index 0
            ' as VCF.
            LB_FileTyp.SelectedIndex = 0
            m_boUseXMLFile = False

            TB_Name.Text = "Pronto_Contacts"
            TB_Path.Text = Pronto.Strings.Pathes.StorageCard

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " Public Methodes "

    ''' <summary>
    ''' Name and path are reset on every start, but the file type selection is kept from the last
    ''' use. Focus errors are caught separately so they cannot skip the setup above.
    ''' </summary>
    Public Sub Start_frmSaveContactDatabaseAs(ByVal boWriteXMLFilePara As Boolean)

        Try

            m_boWriteFile = boWriteXMLFilePara

            TB_Name.Text = "Pronto_Contacts"
            TB_Path.Text = Pronto.Strings.Pathes.StorageCard

        Catch ex As Exception

        End Try

        Try

            Me.BringToFront()
            Me.Focus()
            LB_FileTyp.Focus()

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " Private Methodes "

    Private Sub BT_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click

        RaiseEvent Done_SaveContactDatabaseAs(Windows.Forms.DialogResult.Cancel, "", m_boWriteFile)

        Me.Hide()

    End Sub

    Private Sub BT_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_OK.Click

        Try

            ' Cleared so that a failed check leaves no stale path. CheckEntrys fills it ByRef, and
            ' OverwriteExistingFile_done reads it later if the user confirms.
            m_strFilePathAndName = ""

            If CheckEntrys(m_strFilePathAndName) Then

                ReadOrWriteContactData(m_strFilePathAndName)

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ReadOrWriteContactData(ByVal strFilePathAndName As String)

        Try

            ' The event is raised before hiding, so handlers run while the form is still shown.
            RaiseEvent Done_SaveContactDatabaseAs(Windows.Forms.DialogResult.OK, strFilePathAndName, m_boWriteFile)

            Me.Hide()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Index 0 gives ".vcf" and clears the flag. Any other index, including -1, or an exception
    ''' gives ".xml" and sets the flag.
    ''' </summary>
    Private Function GetSelectedFileTyp(ByRef boUseXMLFilePara As Boolean) As String

        Try

            If LB_FileTyp.SelectedIndex = 0 Then
                boUseXMLFilePara = False
                Return ".vcf"
            Else
                boUseXMLFilePara = True
                Return ".xml"
            End If

        Catch ex As Exception
            boUseXMLFilePara = True
            Return ".xml"
        End Try

    End Function

    ''' <summary>
    ''' Checks run in this order: folder, name, selection, then file existence against the mode.
    ''' False means either a failed check or a pending confirmation. Example: path "\Data" with name
    ''' "Contacts" and XML selected gives "\Data\Contacts.xml". Name "Contacts.VCF" with VCF
    ''' selected is kept as typed: "\Data\Contacts.VCF".
    ''' </summary>
    Private Function CheckEntrys(ByRef strFilePathAndName As String) As Boolean

        Try

            If (Not ExistFolder(TB_Path.Text)) Then
                StandardDialogs.MsgBox.Show(objSaveContactDatabaseAs_Strings.Msg_FolderExistNot, _
                                           StandardDialogs.MsgBox.enButtons.OK_Only, _
                                           StandardDialogs.MsgBox.enDefaultBt.Button2, _
                                           New StandardDialogs.MsgBox.MsgBoxDone(AddressOf InfoFolderExistNot_done))
                Return False
            End If

            If (TB_Name.Text.Length = 0) Then
                StandardDialogs.MsgBox.Show(objSaveContactDatabaseAs_Strings.Msg_FileNameMissing, _
                                           StandardDialogs.MsgBox.enButtons.OK_Only, _
                                           StandardDialogs.MsgBox.enDefaultBt.Button2, _
                                           New StandardDialogs.MsgBox.MsgBoxDone(AddressOf InfoFileNameMissing_done))
                Return False
            End If

            ' No message is shown here; the first type is selected and the user must press OK
            ' again.
            If LB_FileTyp.SelectedIndex < 0 Then
                LB_FileTyp.SelectedIndex = 0
                LB_FileTyp.Focus()
                Return False
            End If

            Dim strSelectedFileTyp As String
            Dim strNameInControle As String

            strSelectedFileTyp = GetSelectedFileTyp(m_boUseXMLFile)

            strFilePathAndName = TB_Path.Text

            ' A separator is added only when missing, so "\Data" and "\Data\" build the same path.
            If Not strFilePathAndName.EndsWith("\") Then
                strFilePathAndName &= "\"
            End If

            If TB_Name.Text.Length = 0 Then
                TB_Name.Text = "Pronto_Contacts"
                strFilePathAndName &= "Pronto_Contacts" & strSelectedFileTyp
            Else
                strNameInControle = TB_Name.Text

                strNameInControle = strNameInControle.ToLower

                ' The lowercased name is compared against the lowercase extension, so the case of
                ' a typed extension does not matter and the extension is not doubled.
                If strNameInControle.EndsWith(strSelectedFileTyp) Then
                    strFilePathAndName &= TB_Name.Text
                Else
                    strFilePathAndName &= TB_Name.Text & strSelectedFileTyp
                End If
            End If

            '   check existing file -> ask to overwrite
            If ExistFile(strFilePathAndName) Then
                ' In read mode an existing file falls through to True.
                If m_boWriteFile Then
                    StandardDialogs.MsgBox.Show(objSaveContactDatabaseAs_Strings.Msg_OverwriteExistingFile, _
                                               StandardDialogs.MsgBox.enButtons.YesNo, _
                                               StandardDialogs.MsgBox.enDefaultBt.Button2, _
                                               New StandardDialogs.MsgBox.MsgBoxDone(AddressOf OverwriteExistingFile_done))
                    ' Returning False stops BT_OK_Click. A Yes answer reports the path through the
                    ' callback instead.
                    Return False
                End If
            Else
                ' In write mode a missing file is accepted, since it will be created.
                If Not m_boWriteFile Then
                    StandardDialogs.MsgBox.Show(objSaveContactDatabaseAs_Strings.Msg_FileExistNot, _
                                               StandardDialogs.MsgBox.enButtons.OK_Only, _
                                               StandardDialogs.MsgBox.enDefaultBt.Button2, _
                                               New StandardDialogs.MsgBox.MsgBoxDone(AddressOf InfoFileExistNot_done))
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub OverwriteExistingFile_done(ByVal result As Windows.Forms.DialogResult)

        ' Only DialogResult.Yes goes on to report the stored path. Any other answer sends focus
        ' back to the name.
        If result = Windows.Forms.DialogResult.Yes Then
            ReadOrWriteContactData(m_strFilePathAndName)
        Else
            TB_Name.Focus()
        End If

    End Sub

    Private Sub InfoFileNameMissing_done(ByVal result As Windows.Forms.DialogResult)

        TB_Name.Focus()

    End Sub

    Private Sub InfoXMLFileTypInName_done(ByVal result As Windows.Forms.DialogResult)

        TB_Name.Focus()

    End Sub

    Private Sub InfoFolderExistNot_done(ByVal result As Windows.Forms.DialogResult)

        TB_Path.Focus()

    End Sub

    Private Sub InfoFileExistNot_done(ByVal result As Windows.Forms.DialogResult)

        TB_Name.Focus()

    End Sub

    ''' <summary>
    ''' Any exception, such as invalid path characters, counts as a missing folder.
    ''' </summary>
    Private Function ExistFolder(ByVal strFolder As String) As Boolean

        Dim objDirInfo As DirectoryInfo

        Try

            objDirInfo = New DirectoryInfo(strFolder)

            If objDirInfo.Exists Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' File.Exists is False for a directory path, so a name that matches a folder is not treated as
    ''' an existing file.
    ''' </summary>
    Private Function ExistFile(ByVal strFile As String) As Boolean

        Try

            If File.Exists(strFile) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub BT_Browse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Browse.Click

        If m_boWriteFile Then
            OnBrowseFolder()
        Else
            OnBrowseFile()
        End If

    End Sub

    ''' <summary>
    ''' Walks up from the typed path to the nearest existing folder. Example: "\A\B\C" where only
    ''' "\A" exists tries "\A\B\C", then "\A\B", then stops at "\A". When "\A" is missing too,
    ''' Substring gives "", DirectoryInfo throws, LastIndexOf returns -1 and the root "\" is used.
    ''' </summary>
    Private Sub OnBrowseFile()

        Dim boXML As Boolean

        Try

            Dim objDirInfo As DirectoryInfo
            Dim strFolder As String
            Dim intPos As Integer
            Dim strSelectedFileTyp As String

            strFolder = TB_Path.Text

            Do
                Try
                    objDirInfo = New DirectoryInfo(strFolder)
                    If objDirInfo.Exists Then Exit Do
                Catch ex As Exception
                End Try

                intPos = strFolder.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

                If intPos >= 0 Then
                    strFolder = strFolder.Substring(0, intPos)
                Else
                    strFolder = "\"
                    Exit Do
                End If
            Loop

            objfrmOpenFileDlg.Directory = strFolder

            ' The returned extension is discarded; only the flag is used to choose the search
            ' pattern.
            strSelectedFileTyp = GetSelectedFileTyp(boXML)

            If boXML Then
                strSelectedFileTyp = "*.xml"
            Else
                strSelectedFileTyp = "*.vcf"
            End If

            objfrmOpenFileDlg.FileFilter.FileSearchPattern = strSelectedFileTyp

            objfrmOpenFileDlg.Show()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same upward walk as OnBrowseFile, so the folder picker opens at the nearest
    ''' existing folder.
    ''' </summary>
    Private Sub OnBrowseFolder()

        Try

            Dim objDirInfo As DirectoryInfo
            Dim strFolder As String
            Dim intPos As Integer

            strFolder = TB_Path.Text

            Do
                Try
                    objDirInfo = New DirectoryInfo(strFolder)
                    If objDirInfo.Exists Then Exit Do
                Catch ex As Exception
                End Try

                intPos = strFolder.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

                If intPos >= 0 Then
                    strFolder = strFolder.Substring(0, intPos)
                Else
                    strFolder = "\"
                    Exit Do
                End If
            Loop

            objfrmSelectFolder.Show(strFolder)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Only OK changes the path; focus returns to the path box either way.
    ''' </summary>
    Private Sub frmSelectFolder_done(ByVal result As Windows.Forms.DialogResult, ByVal fullname As String) _
                Handles objfrmSelectFolder.done

        If result = Windows.Forms.DialogResult.OK Then
            TB_Path.Text = fullname
        End If

        TB_Path.Focus()

    End Sub

    ''' <summary>
    ''' The name is stored without its extension; CheckEntrys appends the selected type's extension
    ''' again. The search pattern followed that selection, so the two agree.
    ''' </summary>
    Private Sub frmOpenFile_done(ByVal result As Pronto.StandardDialogs.OpenFileDlg.enButton, ByVal fullname As String) Handles objfrmOpenFileDlg.done

        Try

            Dim strName As String

            If result = StandardDialogs.OpenFileDlg.enButton.OK_is_pressed Then

                strName = System.IO.Path.GetFileNameWithoutExtension(fullname)
                Dim strPath = System.IO.Path.GetDirectoryName(fullname)

                TB_Path.Text = strPath
                TB_Name.Text = strName
            End If

        Catch ex As Exception

        End Try

        TB_Name.Focus()

    End Sub

#End Region

#Region " Private Properties "

    Private WithEvents FormReader As FormReader
    Private WithEvents objfrmSelectFolder As StandardDialogs.SelectFolderDlg
    Private WithEvents objfrmOpenFileDlg As StandardDialogs.OpenFileDlg
    Private objSaveContactDatabaseAs_Strings As SaveContactDatabaseAs_Strings

    ''' <summary>
    ''' True means save mode (confirm overwrite); False means read mode (file must exist). Read by
    ''' CheckEntrys, BT_Browse_Click and both event raises.
    ''' </summary>
    Private m_boWriteFile As Boolean
    ''' <summary>
    ''' Set by CheckEntrys from the current list selection on each OK.
    ''' </summary>
    Private m_boUseXMLFile As Boolean

    Private m_FilePath As String
    Private m_FileName As String

    ''' <summary>
    ''' Shared between BT_OK_Click, CheckEntrys and OverwriteExistingFile_done, so it must hold the
    ''' last built path while a confirmation box is open.
    ''' </summary>
    Private m_strFilePathAndName As String

#End Region

End Class
