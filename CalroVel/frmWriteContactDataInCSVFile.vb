' Collects the settings for a contact CSV export and hands them back to the caller through the
' Done event; the form never writes a file itself. The caller shows it with
' Start_frmWriteContactDataInCSVFile, and that call's filter text decides whether the contact list
' gets an extra "all filtered" entry at the top. OK runs CheckEntrys, and each message box it
' opens reports back through a *_done callback. Only a clean check, or a Yes to the overwrite
' question, reaches WriteContactData, which turns list indexes into the public code constants and
' raises Done. Both exit paths hide the form instead of closing it, so the same instance and its
' list contents carry over to the next start.
Imports Pronto
Public Class frmWriteContactDataInCSVFile
	' This form is used to write the csv-File

	Private Class WriteContactDataInCSVFile_Strings
		''' <summary>
		''' Holds the English default texts for the list entries and message boxes, set in New; the
		''' instance is passed to FormReader.LocalizeStrings along with CONTACT.XML before any text
		''' is shown.
		''' </summary>
		Public txt_ContactSelection_AllFiltered As String
		Public txt_ContactSelection_All As String
		Public txt_ContactSelection_Current As String
		Public txt_ContactDataFields_All As String
		Public txt_ContactDataFields_DisplayMask As String
		Public txt_ContactDataFields_DetailMask As String
		Public txt_ContactDataFields_DisplayAndDetailMask As String
		Public Msg_FolderExistNot As String
		Public Msg_FileNameMissing As String
		Public Msg_OverwriteExistingFile As String
		Public Msg_CSVFileTypInName As String

		Public Sub New()
			txt_ContactSelection_AllFiltered = "all filtered"
			txt_ContactSelection_All = "all"
			txt_ContactSelection_Current = "current"
			txt_ContactDataFields_All = "all"
			txt_ContactDataFields_DisplayMask = " display mask"
			txt_ContactDataFields_DetailMask = " detail mask"
			txt_ContactDataFields_DisplayAndDetailMask = "display and detail mask"
			Me.Msg_FolderExistNot = "The specified folder does not exist!"
			Me.Msg_FileNameMissing = "Please specify a file name."
			Me.Msg_OverwriteExistingFile = "The file already exists. Do you want to overwrite it?"
			Me.Msg_CSVFileTypInName = "The application automatically adds the extension .csv to the filename. Please remove the .csv from the file name."
		End Sub
	End Class
	Private objWriteContactDataInCSVFile_Strings As WriteContactDataInCSVFile_Strings
	''' <summary>
	''' Decides both the layout of LB_ContactSelection (three entries when a filter is in use, two
	''' otherwise) and how WriteContactData reads its selected index, so the two must stay in step.
	''' </summary>
	Dim m_boFilterInUse As Boolean
	Dim m_FilePath As String
	Dim m_FileName As String
	Private WithEvents FormReader As Pronto.FormReader
	Private WithEvents objfrmSelectFolder As StandardDialogs.SelectFolderDlg
	''' <summary>
	''' On Cancel all three strings are empty; on OK they carry one of the C_CONTACTSELECTIONTYPE_*
	''' codes, one of the C_CONTACTDATAFIELDSTYPE_* codes and the full path ending in .csv.
	''' </summary>
	Public Event Done(ByVal result As System.Windows.Forms.DialogResult, ByVal strContatcSelectionTypPara As String, ByVal strContactDataFieldsTypPara As String, ByVal strFileNameAndPath As String)
	''' <summary>
	''' These codes, not the localized list texts, are what Done passes to the handler, so the
	''' handler can compare against them whatever language is shown.
	''' </summary>
	Public Const C_CONTACTSELECTIONTYPE_ALL As String = "CONTACTSELECTIONTYPE_ALL"
	Public Const C_CONTACTSELECTIONTYPE_ALLFILTERED As String = "CONTACTSELECTIONTYPE_ALLFILTERED"
	Public Const C_CONTACTSELECTIONTYPE_CURRENT As String = "CONTACTSELECTIONTYPE_CURRENT"
	Public Const C_CONTACTDATAFIELDSTYPE_ALL As String = "C_CONTACTDATAFIELDSTYPE_ALL"
	Public Const C_CONTACTDATAFIELDSTYPE_DISPLAYMASK As String = "C_CONTACTDATAFIELDSTYPE_DISPLAYMASK"
	Public Const C_CONTACTDATAFIELDSTYPE_DETAILMASK As String = "C_CONTACTDATAFIELDSTYPE_DETAILMASK"
	Public Const C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK As String = "C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK"
	''' <summary>
	''' The default name without extension; C_FILENAME_TYP is always appended when the path is
	''' built, so "Pronto_Contacts" becomes "Pronto_Contacts.csv".
	''' </summary>
	Public Const C_FILENAME_DEFAULT As String = "Pronto_Contacts"
	Public Const C_FILENAME_TYP As String = ".csv"

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		MyNew()
	End Sub

	Private Sub MyNew()

		Try
			' Controls and strings are localized before the lists are filled, so the list entries
			' show whatever text the strings object holds after LocalizeStrings. Any failure here
			' is swallowed, which leaves the form partly set up.
			Me.FormReader = New Pronto.FormReader(Me, False)
			Me.objWriteContactDataInCSVFile_Strings = New WriteContactDataInCSVFile_Strings
			Me.objfrmSelectFolder = New Pronto.StandardDialogs.SelectFolderDlg
			With Me.FormReader
				.LocalizeControls("CONTACT.XML", Nothing)
				.SetDefaultButton(Me.BT_OK)
				.SetCancelButton(Me.BT_Cancel)
				.LocalizeStrings(Me.objWriteContactDataInCSVFile_Strings, "CONTACT.XML", "")
			End With
			' Starts with the two-entry layout for "no filter";
			' FillAndSelectFieldsContactSelection rebuilds it when a filter is later in use.
			Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_All)
			Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_Current)
			Me.LB_ContactSelection.SelectedIndex = 0
			Me.LB_ContactDataFields.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactDataFields_All)
			Me.LB_ContactDataFields.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactDataFields_DisplayMask)
			Me.LB_ContactDataFields.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactDataFields_DetailMask)
			Me.LB_ContactDataFields.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactDataFields_DisplayAndDetailMask)
			Me.LB_ContactSelection.SelectedIndex = 0
			Me.TB_Name.Text = C_FILENAME_DEFAULT
			Me.TB_Path.Text = Pronto.Strings.Pathes.StorageCard

		Catch ex As Exception

		End Try

	End Sub

	Public Sub Start_frmWriteContactDataInCSVFile(ByVal strFilter As String)

		Try
			' A Nothing filter throws here and the exception is caught, so the flag and the list
			' keep their previous state, while the focus block below still runs.
			If strFilter.Length = 0 Then
				m_boFilterInUse = False
			Else
				m_boFilterInUse = True
			End If

			FillAndSelectFieldsContactSelection()

		Catch ex As Exception

		End Try

		Try
			Me.BringToFront()
			Me.Focus()
			Me.LB_ContactSelection.Focus()

		Catch ex As Exception

		End Try

	End Sub

	Private Sub FillAndSelectFieldsContactSelection()

		' Rebuilds the contact-selection list only when its layout must change; the item count
		' tells which layout is present, so a repeated start with the same filter state keeps the
		' user's selection.
		Try
			'- init
			If m_boFilterInUse = True Then
				'- test -  Abbruch wegen: all filtered bereists vorhanden
				If Me.LB_ContactSelection.Items.Count = 3 Then
					Exit Sub
				End If
				'- clear
				Me.LB_ContactSelection.Items.Clear()
				'- fill
				Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_AllFiltered)
				Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_All)
				Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_Current)
				'- select
				Me.LB_ContactSelection.SelectedIndex = 0
			Else
				' In the switch from three entries to two, the old index is remapped: 2
				' ("current") becomes 1, while 0 ("all filtered") and 1 ("all") both become 0
				' ("all").
				If Me.LB_ContactSelection.Items.Count = 2 Then
					Exit Sub
				End If

				'- init
				Dim Index As Integer = Me.LB_ContactSelection.SelectedIndex
				If Index < 0 Then Index = 0
				'- clear
				Me.LB_ContactSelection.Items.Clear()
				'- fill
				Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_All)
				Me.LB_ContactSelection.Items.Add(Me.objWriteContactDataInCSVFile_Strings.txt_ContactSelection_Current)
				'- select
				If Index = 2 Then
					Me.LB_ContactSelection.SelectedIndex = 1
				Else
					Me.LB_ContactSelection.SelectedIndex = 0
				End If
			End If
		Catch ex As Exception

		End Try

	End Sub

	Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
		' Empty codes and path signal that nothing should be exported.
		RaiseEvent Done(DialogResult.Cancel, "", "", "")
		Me.Hide()
	End Sub

	Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OK.Click
		Try
			' When CheckEntrys returns False it has already opened a message box; a Yes to
			' overwrite then calls WriteContactData from OverwriteExistingFile_done.
			If CheckEntrys() = True Then
				WriteContactData()
			End If
		Catch ex As Exception

		End Try
	End Sub

	Private Sub WriteContactData()

		Try
			Dim IndexContactSelection As Integer = Me.LB_ContactSelection.SelectedIndex
			' With nothing selected, the first entry is taken and shown as selected.
			If IndexContactSelection < 0 Then
				IndexContactSelection = 0
				Me.LB_ContactSelection.SelectedIndex = 0
			End If
			Dim strContactSelection As String
			' The same index means different things in the two layouts: with a filter, 0 is all
			' filtered, 1 all and 2 current; without one, 0 is all and anything else is current.
			If m_boFilterInUse = True Then
				If IndexContactSelection = 0 Then
					strContactSelection = C_CONTACTSELECTIONTYPE_ALLFILTERED
				ElseIf IndexContactSelection = 1 Then
					strContactSelection = C_CONTACTSELECTIONTYPE_ALL
				Else
					strContactSelection = C_CONTACTSELECTIONTYPE_CURRENT
				End If
			Else
				If IndexContactSelection = 0 Then
					strContactSelection = C_CONTACTSELECTIONTYPE_ALL
				Else
					strContactSelection = C_CONTACTSELECTIONTYPE_CURRENT
				End If
			End If
			Dim IndexContactDataFields As Integer = Me.LB_ContactDataFields.SelectedIndex
			If IndexContactDataFields < 0 Then
				IndexContactDataFields = 0
				Me.LB_ContactDataFields.SelectedIndex = 0
			End If
			' The indexes follow the order in which MyNew adds the four field-set entries; an
			' index outside 0 to 3 keeps the ALL default.
			Dim strContactDataFields As String = C_CONTACTDATAFIELDSTYPE_ALL
			Select Case IndexContactDataFields
				Case 0
					strContactDataFields = C_CONTACTDATAFIELDSTYPE_ALL
				Case 1
					strContactDataFields = C_CONTACTDATAFIELDSTYPE_DISPLAYMASK
				Case 2
					strContactDataFields = C_CONTACTDATAFIELDSTYPE_DETAILMASK
				Case 3
					strContactDataFields = C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK
			End Select
			' Builds the path the same way CheckEntrys does, so the file checked for existence and
			' the one reported are the same; for example, path "\Temp" and name "Export" give
			' "\Temp\Export.csv".
			Dim strFileNameAndPath As String = Me.TB_Path.Text
			If strFileNameAndPath.EndsWith("\") = False Then
				strFileNameAndPath = strFileNameAndPath & "\"
			End If
			If Me.TB_Name.Text.Length = 0 Then
				Me.TB_Name.Text = C_FILENAME_DEFAULT
				strFileNameAndPath = strFileNameAndPath & "Pronto_Contacts.csv"
			Else
				strFileNameAndPath = strFileNameAndPath & Me.TB_Name.Text & C_FILENAME_TYP
			End If
			' The handler receives the codes and the path; the form itself writes nothing.
			RaiseEvent Done(DialogResult.OK, strContactSelection, strContactDataFields, strFileNameAndPath)

			Me.Hide()
		Catch ex As Exception

		End Try
	End Sub

	Private Function CheckEntrys() As Boolean
		Try
			'  look if exist sFolder
			If ExistFolder(Me.TB_Path.Text) = False Then
				' The checks run in a fixed order (folder, name, extension, existing file), and
				' each failure shows a non-blocking message box and returns False at once, so only
				' the first problem is reported.
				Pronto.StandardDialogs.MsgBox.Show(Me.objWriteContactDataInCSVFile_Strings.Msg_FolderExistNot, StandardDialogs.MsgBox.enButtons.OK_Only, StandardDialogs.MsgBox.enDefaultBt.vbDefaultButton1, AddressOf InfoFolderExistNot_done)
				Return False
			End If

			'  look if FileName non blank
			If Me.TB_Name.Text.Length = 0 Then
				Pronto.StandardDialogs.MsgBox.Show(Me.objWriteContactDataInCSVFile_Strings.Msg_FileNameMissing, StandardDialogs.MsgBox.enButtons.OK_Only, StandardDialogs.MsgBox.enDefaultBt.vbDefaultButton1, AddressOf InfoFileNameMissing_done)
				Return False
			End If

			'  verify if file name contain File_Typ
			Dim strFileName As String = Me.TB_Name.Text
			' Lowercasing makes the test case-insensitive: "Data.CSV" becomes "data.csv" and is
			' rejected, because .csv is appended later anyway.
			strFileName = strFileName.ToLower
			If strFileName.EndsWith(C_FILENAME_TYP) = True Then
				Pronto.StandardDialogs.MsgBox.Show(Me.objWriteContactDataInCSVFile_Strings.Msg_CSVFileTypInName, StandardDialogs.MsgBox.enButtons.OK_Only, StandardDialogs.MsgBox.enDefaultBt.vbDefaultButton1, AddressOf InfoCSVFileTypInName_done)
				Return False
			End If

			'  look if exist sFileNameAndPath, warn by replacing
			Dim strFileNameAndPath As String = Me.TB_Path.Text
			If strFileNameAndPath.EndsWith("\") = False Then
				strFileNameAndPath = strFileNameAndPath & "\"
			End If
			If Me.TB_Name.Text.Length = 0 Then
				Me.TB_Name.Text = C_FILENAME_DEFAULT
				strFileNameAndPath = strFileNameAndPath & "Pronto_Contacts.csv"
			Else
				strFileNameAndPath = strFileNameAndPath & Me.TB_Name.Text & C_FILENAME_TYP
			End If
			' An existing file does not end the check with an error; it asks Yes/No, returns False
			' for now, and lets OverwriteExistingFile_done continue the export.
			If ExistFile(strFileNameAndPath) = True Then
				Pronto.StandardDialogs.MsgBox.Show(Me.objWriteContactDataInCSVFile_Strings.Msg_OverwriteExistingFile, StandardDialogs.MsgBox.enButtons.YesNo, StandardDialogs.MsgBox.enDefaultBt.vbDefaultButton1, AddressOf OverwriteExistingFile_done)
				Return False
			End If

			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Private Sub OverwriteExistingFile_done(ByVal result As System.Windows.Forms.DialogResult)
		' Only a Yes result continues the export; any other result returns focus to the file name.
		If result = DialogResult.Yes Then
			' Goes straight to WriteContactData without rerunning CheckEntrys, because the folder
			' and name were already checked before the question was asked.
			WriteContactData()
		Else
			Me.TB_Name.Focus()
		End If
	End Sub

	Private Sub InfoFileNameMissing_done(ByVal result As System.Windows.Forms.DialogResult)
		Me.TB_Name.Focus()
	End Sub

	Private Sub InfoCSVFileTypInName_done(ByVal result As System.Windows.Forms.DialogResult)
		Me.TB_Name.Focus()
	End Sub

	Private Sub InfoFolderExistNot_done(ByVal result As System.Windows.Forms.DialogResult)
		Me.TB_Path.Focus()
	End Sub

	''' <summary>
	''' Returns False both for a missing folder and for a path that DirectoryInfo rejects, for
	''' example an empty string.
	''' </summary>
	Private Function ExistFolder(ByVal strFolder As String) As Boolean
		Try
			Dim oDirectoryInfo As IO.DirectoryInfo = New IO.DirectoryInfo(strFolder)
			If oDirectoryInfo.Exists = True Then
				Return True
			Else
				Return False
			End If

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Any exception from the lookup counts as "does not exist", so no overwrite question is asked
	''' in that case.
	''' </summary>
	Private Function ExistFile(ByVal strFile As String) As Boolean
		Try
			If IO.File.Exists(strFile) = True Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			Return False
		End Try
	End Function

	Private Sub BT_SelectFileNameAndPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Browse.Click
		Dim strFolder As String = Me.TB_Path.Text
		' Climbs up the typed path until it finds an existing folder from which to open the folder
		' dialog. Example: for "\A\B\C" where only "\A" exists, it tries "\A\B" and then stops at
		' "\A".
		Do
			Try
				Dim oFolderInfo As IO.DirectoryInfo = New IO.DirectoryInfo(strFolder)
				If oFolderInfo.Exists = True Then
					Exit Do
				End If
			Catch ex As Exception
			End Try

			Dim index As Integer
			index = strFolder.LastIndexOf(IO.Path.DirectorySeparatorChar)
			If index >= 0 Then
				' Cutting at the last separator can leave an empty string, for "\A" for instance;
				' DirectoryInfo then throws, the exception is caught, no separator remains, and
				' the loop ends at "\".
				strFolder = strFolder.Substring(0, index)
			Else
				strFolder = "\"
				Exit Do
			End If
		Loop

		' The dialog returns its result through frmSelectFolder_done rather than as a return
		' value.
		Me.objfrmSelectFolder.Show(strFolder)
	End Sub

	Private Sub frmSelectFolder_done(ByVal result As System.Windows.Forms.DialogResult, ByVal fullname As String) Handles objfrmSelectFolder.done
		' TB_Path changes only when the dialog is confirmed, and focus returns to TB_Path either
		' way.
		If result = DialogResult.OK Then
			Me.TB_Path.Text = fullname
		End If

		Me.TB_Path.Focus()
	End Sub

End Class
