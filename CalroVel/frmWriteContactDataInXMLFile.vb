' This form collects a folder, a file name and a .bin or .xml type for contact data in either read
' or write mode, checks them, and reports the result by raising Done_WriteContactDataInXMLFile
' before hiding itself. Start_frmWriteContactDataInXMLFile sets the mode and resets the default
' name and path. BT_OK_Click calls CheckEntrys, which builds the full path and then either returns
' True or shows a message box whose callback takes over. For the overwrite question,
' OverwriteExistingFile_done finishes the job with the path kept in m_strFilePathAndName. Browse
' opens a folder dialog in write mode or a file dialog in read mode, starting at the nearest
' existing folder above the typed path.
Option Strict On
Option Explicit On 

Imports Pronto
Imports Pronto.StandardDialogs

Imports System.IO

Public Class frmWriteContactDataInXMLFile

    ''' <summary>
    ''' Raised with OK and the full path, or with Cancel and an empty string. The third argument
    ''' echoes m_boWriteFile, so the handler knows which mode the form was run in.
    ''' </summary>
    Public Event Done_WriteContactDataInXMLFile(ByVal result As System.Windows.Forms.DialogResult, ByVal strFileNameAndPath As String, ByVal boWriteXMLFile As Boolean)

    ''' <summary>
    ''' Texts shown to the user. The instance is passed to FormReader.LocalizeStrings in MyNew, so
    ''' the values below are defaults that localization may replace.
    ''' </summary>
    Private Class WriteContactDataInXMLFile_Strings
        Public Msg_FileExistNot As String = "The specified file does not exist!"
        Public Msg_FolderExistNot As String = "The specified folder does not exist!"
        Public Msg_FileNameMissing As String = "Please specify a file name."
        Public Msg_OverwriteExistingFile As String = "The file already exists. Do you want to overwrite it?"

        ''' <summary>
        ''' List entries in this order: index 0 is BIN and index 1 is XML. GetSelectedFileTyp
        ''' depends on that order and returns lowercase extensions, not these strings.
        ''' </summary>
        Public txt_FileTyp_BIN As String = ".BIN"
        Public txt_FileTyp_XML As String = ".XML"
    End Class

    Private WithEvents FormReader As Pronto.FormReader
    Private WithEvents objfrmSelectFolder As StandardDialogs.SelectFolderDlg
    Private WithEvents objfrmOpenFileDlg As StandardDialogs.OpenFileDlg

    Private objWriteContactDataInXMLFile_Strings As WriteContactDataInXMLFile_Strings

    ''' <summary>
    ''' True means write mode. It decides whether an existing file triggers the overwrite question
    ''' or a missing file triggers an info box, and whether Browse picks a folder or a file.
    ''' </summary>
    Private m_boWriteFile As Boolean
    Private m_boUseXMLFile As Boolean

    Private m_FilePath As String
    Private m_FileName As String

    ''' <summary>
    ''' Keeps the path CheckEntrys built so that the asynchronous overwrite answer can still use it
    ''' after BT_OK_Click has returned.
    ''' </summary>
    Private m_strFilePathAndName As String

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows-Formular-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        MyNew()

    End Sub

    ''' <summary>
    ''' Any exception during setup is swallowed, so a failure here leaves the form partly
    ''' initialized with no sign of it.
    ''' </summary>
    Private Sub MyNew()
        Try
            FormReader = New Pronto.FormReader(Me, False)
            objWriteContactDataInXMLFile_Strings = New WriteContactDataInXMLFile_Strings
            objfrmSelectFolder = New StandardDialogs.SelectFolderDlg
            objfrmOpenFileDlg = New StandardDialogs.OpenFileDlg

            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
                .LocalizeStrings(objWriteContactDataInXMLFile_Strings, "CONTACT.XML", "")
            End With

            ' Write mode until Start_frmWriteContactDataInXMLFile says otherwise.
            m_boWriteFile = True

            ' Adding BIN before XML makes index 0 the default binary type, which matches the
            ' mapping in GetSelectedFileTyp.
            LB_FileTyp.Items.Add(objWriteContactDataInXMLFile_Strings.txt_FileTyp_BIN)
            LB_FileTyp.Items.Add(objWriteContactDataInXMLFile_Strings.txt_FileTyp_XML)
            LB_FileTyp.SelectedIndex = 0
            m_boUseXMLFile = False
            TB_Name.Text = "Pronto_Contacts"
            TB_Path.Text = Pronto.Strings.Pathes.StorageCard

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Call this each time the form is shown. Name and path are reset to their defaults every time,
    ''' but the file-type selection keeps its last value.
    ''' </summary>
    Public Sub Start_frmWriteContactDataInXMLFile(ByVal boWriteXMLFilePara As Boolean)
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

    Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        ' Cancel always reports an empty path.
        RaiseEvent Done_WriteContactDataInXMLFile(Windows.Forms.DialogResult.Cancel, "", m_boWriteFile)

        Me.Hide()

    End Sub

    Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        Try
            m_strFilePathAndName = ""

            ' CheckEntrys returns False whenever it opens a message box. In that case the box's
            ' callback decides what happens next, and for the overwrite question that callback may
            ' still call ReadOrWriteContactData.
            If CheckEntrys(m_strFilePathAndName) = True Then
                'Exist folder
                'Exist file name
                'User select file typ
                'Path ends with "\"?
                'File Name if missing add it

                'if (( file exist ) and (write xml file)) then ask overwrite
                'if (( file exist ) and (read xml file)) then ok 
                'if (( file NOT exist ) and (write xml file)) then ok 
                'if (( file NOT exist ) and (read xml file)) then info

                ReadOrWriteContactData(m_strFilePathAndName)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReadOrWriteContactData(ByVal strFilePathAndName As String)
        Try
            ' The event is raised before hiding, so the handler runs while the form is still
            ' visible.
            RaiseEvent Done_WriteContactDataInXMLFile(Windows.Forms.DialogResult.OK, strFilePathAndName, m_boWriteFile)

            Me.Hide()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Index 0 gives ".bin" and sets the ByRef flag to False. Any other index gives ".xml" and
    ''' True. On an exception it also falls back to XML.
    ''' </summary>
    Private Function GetSelectedFileTyp(ByRef boUseXMLFilePara As Boolean) As String
        Try
            If (LB_FileTyp.SelectedIndex = 0) Then
                boUseXMLFilePara = False
                Return (".bin")
            Else
                boUseXMLFilePara = True
                Return (".xml")
            End If

        Catch ex As Exception
            boUseXMLFilePara = True
            Return (".xml")
        End Try
    End Function

    ''' <summary>
    ''' Checks the folder, then the name, then the type, builds the path, and finally checks
    ''' existence against the mode. Example: path "\Storage Card", name "data", BIN gives "\Storage
    ''' Card\data.bin". The name "Data.XML" with XML selected lowercases to "data.xml", which
    ''' already ends with ".xml", so the path becomes "\Storage Card\Data.XML". The name "data.xml"
    ''' with BIN selected gives "data.xml.bin".
    ''' </summary>
    Private Function CheckEntrys(ByRef strFilePathAndName As String) As Boolean
        Try
            If (ExistFolder(TB_Path.Text) = False) Then
                'Missing folder
                MsgBox.Show(objWriteContactDataInXMLFile_Strings.Msg_FolderExistNot, _
                            StandardDialogs.MsgBox.enButtons.OK_Only, _
                            StandardDialogs.MsgBox.enDefaultBt.Button2, _
                            AddressOf InfoFolderExistNot_done)

                Return (False)

            End If

            If (TB_Name.Text.Length = 0) Then
                'Missing filename
                MsgBox.Show(objWriteContactDataInXMLFile_Strings.Msg_FileNameMissing, _
                            StandardDialogs.MsgBox.enButtons.OK_Only, _
                            StandardDialogs.MsgBox.enDefaultBt.Button2, _
                            AddressOf InfoFileNameMissing_done)

                Return (False)

            End If

            ' With no selection it selects BIN and returns False without a message, so the user
            ' has to press OK again.
            If (LB_FileTyp.SelectedIndex < 0) Then
                LB_FileTyp.SelectedIndex = 0
                LB_FileTyp.Focus()
                Return (False)
            End If

            'Add file typ
            Dim strSelectedFileTyp As String = GetSelectedFileTyp(m_boUseXMLFile)

            'File name and path
            strFilePathAndName = TB_Path.Text

            ' Makes sure exactly one separator sits between the folder and the name.
            If (strFilePathAndName.EndsWith("\") = False) Then
                strFilePathAndName = strFilePathAndName & "\"

            End If

            If (TB_Name.Text.Length = 0) Then
                TB_Name.Text = "Pronto_Contacts"
                strFilePathAndName = strFilePathAndName & "Pronto_Contacts" & strSelectedFileTyp
            Else
                'File Name if missing add it
                Dim strFileName1 As String
                strFileName1 = TB_Name.Text
                strFileName1 = strFileName1.ToLower()

                ' The name is lowercased for the comparison because the extension from
                ' GetSelectedFileTyp is lowercase. The name is then appended with its original
                ' casing.
                If (strFileName1.EndsWith(strSelectedFileTyp) = True) Then
                    strFilePathAndName = strFilePathAndName & TB_Name.Text
                Else
                    strFilePathAndName = strFilePathAndName & TB_Name.Text & strSelectedFileTyp

                End If

            End If

            'is file existing
            If (ExistFile(strFilePathAndName) = True) Then
                'file exist
                If (m_boWriteFile = True) Then
                    'ask overwrite  
                    MsgBox.Show(objWriteContactDataInXMLFile_Strings.Msg_OverwriteExistingFile, _
                                StandardDialogs.MsgBox.enButtons.YesNo, _
                                StandardDialogs.MsgBox.enDefaultBt.Button2, _
                                AddressOf OverwriteExistingFile_done)

                    ' Returns False while the Yes/No answer is pending, so BT_OK_Click does
                    ' nothing more for now.
                    Return (False)

                End If
            Else 'If (ExistFile(strFilePathAndName) = True) Then
                ' In read mode a missing file stops the process. In write mode a missing file is
                ' the normal case and simply falls through.
                If (m_boWriteFile = False) Then
                    'file exist not
                    'info
                    MsgBox.Show(objWriteContactDataInXMLFile_Strings.Msg_FileExistNot, _
                                StandardDialogs.MsgBox.enButtons.OK_Only, _
                                StandardDialogs.MsgBox.enDefaultBt.Button2, _
                                AddressOf InfoFileExistNot_done)

                    Return (False)

                End If
            End If

            ' Reached only in write mode with a new file or in read mode with an existing file.
            Return (True)

        Catch ex As Exception
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Only Yes goes on, using the path BT_OK_Click stored in m_strFilePathAndName through
    ''' CheckEntrys.
    ''' </summary>
    Private Sub OverwriteExistingFile_done(ByVal result As System.Windows.Forms.DialogResult)
        If (result = Windows.Forms.DialogResult.Yes) Then
            ReadOrWriteContactData(m_strFilePathAndName)

        Else
            TB_Name.Focus()
        End If
    End Sub

    Private Sub InfoFileNameMissing_done(ByVal result As System.Windows.Forms.DialogResult)
        TB_Name.Focus()
    End Sub

    Private Sub InfoXMLFileTypInName_done(ByVal result As System.Windows.Forms.DialogResult)
        TB_Name.Focus()
    End Sub

    Private Sub InfoFolderExistNot_done(ByVal result As System.Windows.Forms.DialogResult)
        TB_Path.Focus()
    End Sub

    Private Sub InfoFileExistNot_done(ByVal result As System.Windows.Forms.DialogResult)
        TB_Name.Focus()
    End Sub

    ''' <summary>
    ''' An invalid path makes the DirectoryInfo constructor throw, and that case is reported as a
    ''' missing folder.
    ''' </summary>
    Private Function ExistFolder(ByVal strFolder As String) As Boolean
        Dim objDIR As System.IO.DirectoryInfo

        Try
            objDIR = New System.IO.DirectoryInfo(strFolder)

            If (objDIR.Exists = True) Then
                Return (True)
            Else
                Return (False)
            End If

        Catch ex As Exception
            Return (False)

        End Try
    End Function

    Private Function ExistFile(ByVal strFile As String) As Boolean

        Try
            If (System.IO.File.Exists(strFile) = True) Then
                'File exist
                Return (True)
            Else
                Return (False)
            End If

        Catch ex As Exception
            Return (False)

        End Try
    End Function

    ''' <summary>
    ''' Write mode browses for a target folder. Read mode browses for an existing file.
    ''' </summary>
    Private Sub BT_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Browse.Click
        If (m_boWriteFile = True) Then
            OnBrowseFolder()
        Else
            OnBrowseFile()
        End If
    End Sub

    Private Sub OnBrowseFile()
        Dim boUseXMLFilePara As Boolean

        Try
            Dim objDIR As System.IO.DirectoryInfo
            Dim nPos As Integer
            Dim strFolder As String = TB_Path.Text

            ' Strips the last segment until an existing folder remains. Example: "\Storage
            ' Card\Data\Old" becomes "\Storage Card\Data" and then "\Storage Card" if that folder
            ' exists. If "\Storage Card" itself is missing, the cut at index 0 leaves "", the
            ' constructor throws, the exception is caught, and LastIndexOf returns -1, which ends
            ' the loop at "\".
            While (True)
                Try
                    objDIR = New System.IO.DirectoryInfo(strFolder)

                    If (objDIR.Exists = True) Then
                        'Folder exist
                        Exit While
                    End If
                Catch ex As Exception

                End Try

                nPos = strFolder.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

                If (nPos >= 0) Then
                    strFolder = strFolder.Substring(0, nPos)
                Else
                    strFolder = "\"
                    Exit While
                End If

            End While

            objfrmOpenFileDlg.Directory = strFolder

            Dim strSelectedFileTyp As String
            strSelectedFileTyp = GetSelectedFileTyp(boUseXMLFilePara)

            ' The search pattern follows the current list selection, so switching the type changes
            ' which files the dialog lists.
            If (boUseXMLFilePara = True) Then
                strSelectedFileTyp = "*.xml"
            Else
                strSelectedFileTyp = "*.bin"

            End If

            objfrmOpenFileDlg.FileFilter.FileSearchPattern = strSelectedFileTyp

            ' The chosen file comes back through frmOpenFile_done.
            objfrmOpenFileDlg.Show()


        Catch ex As Exception

        End Try

    End Sub

    Private Sub OnBrowseFolder()
        Try
            Dim objDIR As System.IO.DirectoryInfo
            Dim nPos As Integer
            Dim strFolder As String = TB_Path.Text

            ' Uses the same walk up to an existing folder as OnBrowseFile.
            While (True)
                Try
                    objDIR = New System.IO.DirectoryInfo(strFolder)

                    If (objDIR.Exists = True) Then
                        'Folder exist
                        Exit While
                    End If
                Catch ex As Exception

                End Try

                nPos = strFolder.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

                If (nPos >= 0) Then
                    strFolder = strFolder.Substring(0, nPos)
                Else
                    strFolder = "\"
                    Exit While
                End If

            End While

            ' The chosen folder comes back through frmSelectFolder_done.
            objfrmSelectFolder.Show(strFolder)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmSelectFolder_done(ByVal result As System.Windows.Forms.DialogResult, ByVal fullname As String) Handles objfrmSelectFolder.done
        ' Any result other than OK keeps the typed path.
        If (result = Windows.Forms.DialogResult.OK) Then
            TB_Path.Text = fullname
        End If

        TB_Path.Focus()

    End Sub

    Private Sub frmOpenFile_done(ByVal result As Pronto.StandardDialogs.OpenFileDlg.enButton, ByVal fullname As String) Handles objfrmOpenFileDlg.done
        Try
            If (result = Pronto.StandardDialogs.OpenFileDlg.enButton.OK_is_pressed) Then
                Dim strNewFileName As String
                Dim strPath As String
                ' The extension is dropped. On OK, CheckEntrys appends the extension of the
                ' currently selected type, so picking "\Storage Card\a.xml" leaves "\Storage Card"
                ' in the path box and "a" in the name box.
                strNewFileName = System.IO.Path.GetFileNameWithoutExtension(fullname)
                strPath = System.IO.Path.GetDirectoryName(fullname)
                TB_Path.Text = strPath
                TB_Name.Text = strNewFileName
            End If

        Catch ex As Exception

        End Try

        TB_Name.Focus()

    End Sub

End Class
