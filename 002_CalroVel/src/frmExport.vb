Imports System.IO
Imports Pronto
Imports Pronto.StandardDialogs

''' <summary>
''' Export of contacts (all, the filtered list or the current one) to one vCard file, to a vCard
''' file per contact in a folder, or to a CSV file.
''' </summary>
Public Class frmExport
    Inherits System.Windows.Forms.Form

    Private WithEvents FormReader As FormReader
    Private WithEvents objfrmSelectFolder As SelectFolderDlg

    Private ReadOnly m_aryContactSelectionTyp() As String = {clsContactDefines.C_CONTACTSELECTIONTYPE_ALL, clsContactDefines.C_CONTACTSELECTIONTYPE_ALLFILTERED, clsContactDefines.C_CONTACTSELECTIONTYPE_CURRENT}

    Public Event Done(ByVal result As DialogResult, ByVal enExportTyp As clsContactDefines.enImportExportTyp, ByVal strContactSelectionTyp As String, ByVal strFileNameAndPath As String)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyNew()
    End Sub

    Private Sub MyNew()
        Try
            Me.FormReader = New FormReader(Me, False)
            With FormReader
                .LocalizeControls("CONTACT.XML", Nothing)
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
            End With
            objfrmSelectFolder = New SelectFolderDlg
            LB_ExportTyp.Items.AddRange({"one vCard file", "a vCard file per contact in a folder", "a CSV file"})
            LB_ContactSelection.Items.AddRange({"all contacts", "filtered contacts", "current contact"})
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Start_frmExport()
        LB_ContactSelection.SelectedIndex = 0
        LB_ExportTyp.SelectedIndex = 0
        LB_ExportTyp.Focus()
    End Sub

    ''' <summary>The standard file or folder for the export type.</summary>
    Private Sub LB_ExportTyp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LB_ExportTyp.SelectedIndexChanged
        TB_Path.Text = Path.Combine(Pronto.Strings.Pathes.StorageCard, clsContactDefines.C_FOLDERNAME_EXPORT_DEFAULT)
        If LB_ExportTyp.SelectedIndex = clsContactDefines.enImportExportTyp.ImportExportTyp_VCardFileWithOneOrManyVCards Then
            TB_Path.Text = Path.Combine(TB_Path.Text, clsContactDefines.C_FILENAME_DEFAULT & clsContactDefines.C_FILENAME_TYP_VCF)
        End If
    End Sub

    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "BT_OK"
                RaiseEvent Done(DialogResult.OK, CType(LB_ExportTyp.SelectedIndex, clsContactDefines.enImportExportTyp), m_aryContactSelectionTyp(LB_ContactSelection.SelectedIndex), TB_Path.Text)
                Me.Hide()
            Case "BT_Cancel"
                RaiseEvent Done(DialogResult.Cancel, clsContactDefines.enImportExportTyp.ImportExportTyp_VCardFileWithOneOrManyVCards, "", "")
                Me.Hide()
            Case "BT_Browse"
                objfrmSelectFolder.Show(If(Directory.Exists(TB_Path.Text), TB_Path.Text, Path.GetDirectoryName(TB_Path.Text)))
        End Select
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click, BT_Cancel.Click, BT_Browse.Click
        DoCommand(CType(sender, Control).Name)
    End Sub

    Private Sub SelectFolder_done(ByVal result As DialogResult, ByVal fullname As String) Handles objfrmSelectFolder.done
        If result = DialogResult.OK Then
            If Directory.Exists(TB_Path.Text) Then
                TB_Path.Text = fullname
            Else
                TB_Path.Text = Path.Combine(fullname, Path.GetFileName(TB_Path.Text))
            End If
        End If
        Me.BringToFront()
    End Sub

End Class
