Imports System.IO
Imports Pronto
Imports Pronto.StandardDialogs

''' <summary>
''' Import of vCards: one vCard file with one or many vCards, or all vCard files of a folder. The
''' read contacts replace the database's or are added to them.
''' </summary>
Public Class frmImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default English texts; LocalizeStrings replaces them from CONTACT.XML where entries exist.
    ''' </summary>
    Private Class frmImport_Strings
        Public Msg_FileExistNot As String = "The specified file does not exist!"
        Public Msg_FolderExistNot As String = "The specified folder does not exist!"
        Public txt_ImportTyp_VCardFileWithOneOrManyVCards As String = "one vCard file with one or many vCards"
        Public txt_ImportTyp_AllVCardFilesInFolder As String = "all vCard files of a folder"
    End Class

    Private objfrmImport_Strings As frmImport_Strings

    Private WithEvents FormReader As FormReader
    Private WithEvents objfrmSelectFolder As SelectFolderDlg
    Private WithEvents objfrmOpenFileDlg As OpenFileDlg

    ''' <summary>
    ''' boDelete carries the Replace box state: True means the read contacts replace the database's.
    ''' </summary>
    Public Event Done(ByVal result As DialogResult, ByVal enImportTyp As clsContactDefines.enImportExportTyp, ByVal strFileNameAndPath As String, ByVal boDelete As Boolean)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyNew()
    End Sub

    Private Sub MyNew()
        Try
            Me.FormReader = New FormReader(Me, False)
            objfrmImport_Strings = New frmImport_Strings
            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
                .LocalizeStrings(objfrmImport_Strings, "CONTACT.XML", "")
            End With
            objfrmSelectFolder = New SelectFolderDlg
            objfrmOpenFileDlg = New OpenFileDlg
            LB_ImportTyp.Items.Add(objfrmImport_Strings.txt_ImportTyp_VCardFileWithOneOrManyVCards)
            LB_ImportTyp.Items.Add(objfrmImport_Strings.txt_ImportTyp_AllVCardFilesInFolder)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The path always starts at the import folder and the Replace box starts at the caller's
    ''' choice; index 0 means the one-file type.
    ''' </summary>
    Public Sub Start_frmImport(ByVal boDelete As Boolean)
        LB_ImportTyp.SelectedIndex = 0
        TB_Path.Text = Path.Combine(Pronto.Strings.Pathes.StorageCard, clsContactDefines.C_FOLDERNAME_IMPORT_DEFAULT)
        CB_Replace.Checked = boDelete
        LB_ImportTyp.Focus()
    End Sub

    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "BT_OK"
                ' The file for one vCard file, the folder for a folder must exist.
                Dim boFolder As Boolean = LB_ImportTyp.SelectedIndex = clsContactDefines.enImportExportTyp.ImportExportTyp_AllVCardFilesInFolder
                ' Example: with the one-file type and the default import folder still in the path,
                ' File.Exists is False, so the file message is shown and nothing is raised.
                If (boFolder AndAlso Not Directory.Exists(TB_Path.Text)) OrElse (Not boFolder AndAlso Not File.Exists(TB_Path.Text)) Then
                    MsgBox.Show(If(boFolder, objfrmImport_Strings.Msg_FolderExistNot, objfrmImport_Strings.Msg_FileExistNot), MsgBox.enButtons.OK_Only, MsgBox.enDefaultBt.Button2, AddressOf InfoPathExistNot_done)
                    Exit Sub
                End If
                ' The SelectedIndex is cast to the enum, which relies on the item order added in
                ' MyNew.
                RaiseEvent Done(DialogResult.OK, CType(LB_ImportTyp.SelectedIndex, clsContactDefines.enImportExportTyp), TB_Path.Text, CB_Replace.Checked)
                Me.Hide()
            Case "BT_Cancel"
                ' On Cancel the path is empty and boDelete is False, whatever the Replace box
                ' shows.
                RaiseEvent Done(DialogResult.Cancel, clsContactDefines.enImportExportTyp.ImportExportTyp_VCardFileWithOneOrManyVCards, "", False)
                Me.Hide()
            Case "BT_Browse"
                ' The folder type browses for folders; the file type opens a file dialog filtered
                ' to vCard files.
                If LB_ImportTyp.SelectedIndex = clsContactDefines.enImportExportTyp.ImportExportTyp_AllVCardFilesInFolder Then
                    objfrmSelectFolder.Show(TB_Path.Text)
                Else
                    ' The file dialog starts in the path itself when it is a folder, otherwise in
                    ' the folder of the file.
                    objfrmOpenFileDlg.Directory = If(Directory.Exists(TB_Path.Text), TB_Path.Text, Path.GetDirectoryName(TB_Path.Text))
                    objfrmOpenFileDlg.FileFilter.FileSearchPattern = clsContactDefines.C_VCARD_SEARCHPATTERN_FILE_EXT
                    objfrmOpenFileDlg.Show()
                End If
        End Select
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click, BT_Cancel.Click, BT_Browse.Click
        DoCommand(CType(sender, Control).Name)
    End Sub

    Private Sub InfoPathExistNot_done(ByVal result As DialogResult)
        TB_Path.Focus()
    End Sub

    Private Sub SelectFolder_done(ByVal result As DialogResult, ByVal fullname As String) Handles objfrmSelectFolder.done
        ' The chosen folder replaces the whole path.
        If result = DialogResult.OK Then TB_Path.Text = fullname
        Me.BringToFront()
    End Sub

    Private Sub OpenFile_done(ByVal result As OpenFileDlg.enButton, ByVal fullname As String) Handles objfrmOpenFileDlg.done
        ' The chosen file replaces the path only when the dialog's OK was pressed.
        If result = OpenFileDlg.enButton.OK_is_pressed Then TB_Path.Text = fullname
        Me.BringToFront()
    End Sub

End Class
