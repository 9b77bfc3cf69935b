Imports System.IO
Imports Pronto
Imports Pronto.StandardDialogs

''' <summary>
''' Export of contacts (all, the filtered list or the current one) to one vCard file, to a vCard
''' file per contact in a folder, or to a CSV file.
''' </summary>
Public Class frmExport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The default English texts here are replaced by LocalizeStrings from CONTACT.XML where that
    ''' file has entries for them.
    ''' </summary>
    Private Class frmExport_Strings
        Public Msg_FileNameMissing As String = "Please specify a file name."
        Public txt_ExportTyp_VCardFileWithOneOrManyVCards As String = "one vCard file"
        Public txt_ExportTyp_AllVCardFilesInFolder As String = "a vCard file per contact in a folder"
        Public txt_ExportTyp_CSVFile As String = "a CSV file"
        Public txt_ContactSelection_All As String = "all contacts"
        Public txt_ContactSelection_AllFiltered As String = "filtered contacts"
        Public txt_ContactSelection_Current As String = "current contact"
    End Class

    Private objfrmExport_Strings As frmExport_Strings

    Private WithEvents FormReader As FormReader
    Private WithEvents objfrmSelectFolder As SelectFolderDlg

    ''' <summary>
    ''' Item i of LB_ContactSelection maps to entry i here, so the order of the items MyNew adds
    ''' must match this array.
    ''' </summary>
    Private ReadOnly m_aryContactSelectionTyp() As String = {clsContactDefines.C_CONTACTSELECTIONTYPE_ALL, clsContactDefines.C_CONTACTSELECTIONTYPE_ALLFILTERED, clsContactDefines.C_CONTACTSELECTIONTYPE_CURRENT}

    ''' <summary>
    ''' On Cancel the event reports the first export type and empty strings, so handlers should
    ''' check result before using the other arguments.
    ''' </summary>
    Public Event Done(ByVal result As DialogResult, ByVal enExportTyp As clsContactDefines.enImportExportTyp, ByVal strContactSelectionTyp As String, ByVal strFileNameAndPath As String)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyNew()
    End Sub

    Private Sub MyNew()
        Try
            Me.FormReader = New FormReader(Me, False)
            objfrmExport_Strings = New frmExport_Strings
            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
                .LocalizeStrings(objfrmExport_Strings, "CONTACT.XML", "")
            End With
            objfrmSelectFolder = New SelectFolderDlg
            ' In the order of clsContactDefines.enImportExportTyp and of m_aryContactSelectionTyp.
            LB_ExportTyp.Items.Add(objfrmExport_Strings.txt_ExportTyp_VCardFileWithOneOrManyVCards)
            LB_ExportTyp.Items.Add(objfrmExport_Strings.txt_ExportTyp_AllVCardFilesInFolder)
            LB_ExportTyp.Items.Add(objfrmExport_Strings.txt_ExportTyp_CSVFile)
            LB_ContactSelection.Items.Add(objfrmExport_Strings.txt_ContactSelection_All)
            LB_ContactSelection.Items.Add(objfrmExport_Strings.txt_ContactSelection_AllFiltered)
            LB_ContactSelection.Items.Add(objfrmExport_Strings.txt_ContactSelection_Current)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Start_frmExport()
        ' On the first call, moving from -1 to 0 raises SelectedIndexChanged and fills TB_Path.
        ' When the index is already 0, no event is raised and the previous path stays.
        LB_ContactSelection.SelectedIndex = 0
        LB_ExportTyp.SelectedIndex = 0
        LB_ExportTyp.Focus()
    End Sub

    ''' <summary>The standard file or folder for the export type.</summary>
    Private Sub LB_ExportTyp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LB_ExportTyp.SelectedIndexChanged
        ' Example: the one-vCard-file type gives the export folder plus the default name and the
        ' vcf extension; the folder and CSV types get the export folder alone.
        TB_Path.Text = Path.Combine(Pronto.Strings.Pathes.StorageCard, clsContactDefines.C_FOLDERNAME_EXPORT_DEFAULT)
        If LB_ExportTyp.SelectedIndex = clsContactDefines.enImportExportTyp.ImportExportTyp_VCardFileWithOneOrManyVCards Then
            TB_Path.Text = Path.Combine(TB_Path.Text, clsContactDefines.C_FILENAME_DEFAULT & clsContactDefines.C_FILENAME_TYP_VCF)
        End If
    End Sub

    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "BT_OK"
                ' Only emptiness is checked here; whether the path exists is not.
                If TB_Path.Text.Trim.Length = 0 Then
                    MsgBox.Show(objfrmExport_Strings.Msg_FileNameMissing, MsgBox.enButtons.OK_Only, MsgBox.enDefaultBt.Button2, AddressOf InfoFileNameMissing_done)
                    Exit Sub
                End If
                ' The SelectedIndex is cast straight to the enum, which relies on the list order
                ' set in MyNew.
                RaiseEvent Done(DialogResult.OK, CType(LB_ExportTyp.SelectedIndex, clsContactDefines.enImportExportTyp), m_aryContactSelectionTyp(LB_ContactSelection.SelectedIndex), TB_Path.Text)
                ' The form is hidden, not closed, so the same instance can be shown again later.
                Me.Hide()
            Case "BT_Cancel"
                RaiseEvent Done(DialogResult.Cancel, clsContactDefines.enImportExportTyp.ImportExportTyp_VCardFileWithOneOrManyVCards, "", "")
                Me.Hide()
            Case "BT_Browse"
                ' The folder dialog starts at the path itself when it is a folder, or at its
                ' parent folder when it names a file.
                objfrmSelectFolder.Show(If(Directory.Exists(TB_Path.Text), TB_Path.Text, Path.GetDirectoryName(TB_Path.Text)))
        End Select
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click, BT_Cancel.Click, BT_Browse.Click
        ' Dispatches on the control's Name, so the button names must match the Case labels in
        ' DoCommand.
        DoCommand(CType(sender, Control).Name)
    End Sub

    Private Sub InfoFileNameMissing_done(ByVal result As DialogResult)
        TB_Path.Focus()
    End Sub

    Private Sub SelectFolder_done(ByVal result As DialogResult, ByVal fullname As String) Handles objfrmSelectFolder.done
        If result = DialogResult.OK Then
            ' Example: with path "X\contacts.vcf" and folder "Y" chosen, the path becomes
            ' "Y\contacts.vcf" and keeps the file name; a folder path is replaced outright.
            If Directory.Exists(TB_Path.Text) Then
                TB_Path.Text = fullname
            Else
                TB_Path.Text = Path.Combine(fullname, Path.GetFileName(TB_Path.Text))
            End If
        End If
        ' Brings the form back in front of the closed dialog.
        Me.BringToFront()
    End Sub

End Class
