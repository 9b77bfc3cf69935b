' Restores the current contact's position after the contact list is restricted and sorted, then
' raises braille and speech events to present it. The presenter also re-raises field-change events
' and delegates CSV export to its helper. A string class holds English default texts, where "$" or
' "{n}" marks the place for a value. The module turns plain text into a zero-terminated RTF byte
' buffer in code page 1252, and back again through a small single-level RTF parser. The last class
' holds the file name, extension and selection constants.
Imports System.Text

Partial Public Class clsAppContacts
    Inherits Form

#Region "clsContactPresenter Events"

    Partial Public Class clsContactPresenter
        ''' <summary>
        ''' Read and cleared once per positioning call. While true, both positioning methods raise
        ''' empty braille and speech info with OK set to False instead of presenting the contact.
        ''' </summary>
        Private NoneFound As Boolean

        ''' <summary>
        ''' ByRef parameters on these delegates pass the caller's variable, so a handler that
        ''' assigns to it changes the value the raising code sees afterwards.
        ''' </summary>
        Public Delegate Sub GetBRLInfoFormatEventHandler(ByRef I As String)
        Public Delegate Sub GetSPCInfoFormatEventHandler(ByRef I As String)
        Public Delegate Sub NewBrailleFieldEventHandler(ByRef NewVal As Integer)
        Public Delegate Sub NewDisplayDetailBrailleFieldEventHandler(ByRef NewVal As Integer)
        Public Delegate Sub NewSpeechFieldEventHandler(ByRef NewVal As Integer)
        Public Delegate Sub PresentBrailleInfoEventHandler(ByVal S As String, ByVal OK As Boolean)
        Public Delegate Sub PresentSpeechInfoEventHandler(ByVal S As String, ByVal OK As Boolean)

        Public Event PresentBrailleInfo As PresentBrailleInfoEventHandler

        Public Event PresentSpeechInfo As PresentSpeechInfoEventHandler

        Public Event NewSpeechField As NewSpeechFieldEventHandler

        Public Event NewBrailleField As NewBrailleFieldEventHandler

        Public Event NewDisplayDetailBrailleField As NewDisplayDetailBrailleFieldEventHandler

        Private WithEvents TheclsContactHelper As clsContactHelper

        Public Sub PrepareLines()
            Dim DBIndexSave As Integer
            Try
                Dim theDataRecordIDBeingPresented As Integer
                ' The current record is noted before restricting and sorting, because both can
                ' change the order and content of TheContactsItemIDs. In that case the position is
                ' found again by item ID, not by the old index.
                If clsDataRecordsMainManager.IsTheContactNothing() Then
                    theDataRecordIDBeingPresented = -1
                Else
                    ' DBIndexSave stays 0 when there is no current contact, and 0 always fails the
                    ' 1..Count range test below.
                    theDataRecordIDBeingPresented = clsDataRecordsMainManager.ItemId
                    DBIndexSave = clsDataRecordsMainManager.DBIndex
                End If

                DoRestrict()

                ' Only the setting value "1" selects the user-defined sort. Every other value,
                ' including a missing or empty one, uses the default sort.
                Dim strContactUserSelectedSortFunctionTyp As String = clsXMLContactUser.Get_ContactUserSelected("SORTFUNCTIONTYP")
                Select Case strContactUserSelectedSortFunctionTyp
                    Case "1"
                        DoSortMySort()
                    Case Else
                        DoSort()
                End Select

                ' DBIndex is reset to 0 so that a 0 after the search means the contact was not
                ' found. Positions are 1-based: the first item ID in the list gets index 1.
                TheclsContactHelper.DBIndex = 0
                Dim i As Integer = 1
                Dim actItemID As Integer
                Dim theCurrentContact As clsDataRecordContact
                ' The search runs only when a contact was current. It matches by item ID so that
                ' the same contact stays selected even if sorting moved it, e.g. from position 2
                ' to position 7.
                If theDataRecordIDBeingPresented <> -1 Then
                    For Each actItemID In TheclsContactHelper.TheContactsItemIDs
                        theCurrentContact = clsDataRecordsMainManager.TheContactWithItemID(actItemID)
                        If clsDataRecordContactHelper.ItemIDGet(theCurrentContact).Equals(theDataRecordIDBeingPresented) Then
                            TheclsContactHelper.DBIndex = i
                            TheclsContactHelper.SetCurrentContact()
                            Exit For
                        End If
                        i += 1
                    Next
                End If
                ' Fallback when the ID is gone, for example filtered out by the restriction. The
                ' old index is reused if it is still inside the list: saved index 3 with 5
                ' contacts gives 3. Saved 6 with 5 contacts goes to the first contact instead.
                If TheclsContactHelper.DBIndex = 0 Then
                    If 1 <= DBIndexSave And DBIndexSave <= TheclsContactHelper.TheContactsItemIDs.Count Then
                        TheclsContactHelper.DBIndex = DBIndexSave
                    Else
                        TheclsContactHelper.FirstContact()
                    End If
                End If
                ' Guards the final index against the list length, moving to the last contact if
                ' the index ends up beyond it.
                If TheclsContactHelper.DBIndex > TheclsContactHelper.TheContactsItemIDs.Count Then
                    TheclsContactHelper.LastContact()
                End If

                If NoneFound Then
                    NoneFound = False
                    RaiseEvent PresentBrailleInfo("", False)
                    RaiseEvent PresentSpeechInfo("", False)
                Else
                    PresentCurrentData()
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Same position restore as PrepareLines, but without restricting or sorting, and the
        ''' previous contact is taken from the helper rather than from the main manager. It is meant
        ''' for after a record was saved, when the list order is kept.
        ''' </summary>
        Public Sub PrepareLinesAfterUpdateOrInsert()
            Dim theContactsItemIDBeingPresented As Integer
            Dim i As Integer
            Dim DBIndexSave As Integer
            If TheclsContactHelper.IsTheContactNothing() Then
                theContactsItemIDBeingPresented = 0
            Else
                theContactsItemIDBeingPresented = TheclsContactHelper.ItemId()
                DBIndexSave = TheclsContactHelper.DBIndex
            End If
            ' Uses the same 1-based search, fallback and range check as PrepareLines, so both
            ' methods pick positions by the same rules.
            TheclsContactHelper.DBIndex = 0
            i = 1
            Dim actItemID As Integer
            Dim theCurrentContact As clsDataRecordContact
            If theContactsItemIDBeingPresented <> -1 Then
                For Each actItemID In TheclsContactHelper.TheContactsItemIDs
                    theCurrentContact = clsDataRecordsMainManager.TheContactWithItemID(actItemID)
                    If clsDataRecordContactHelper.ItemIDGet(theCurrentContact).Equals(theContactsItemIDBeingPresented) Then
                        TheclsContactHelper.DBIndex = i
                        TheclsContactHelper.SetCurrentContact()
                        Exit For
                    End If
                    i += 1
                Next
            End If
            If TheclsContactHelper.DBIndex = 0 Then
                If 1 <= DBIndexSave And DBIndexSave <= TheclsContactHelper.TheContactsItemIDs.Count Then
                    TheclsContactHelper.DBIndex = DBIndexSave
                Else
                    TheclsContactHelper.FirstContact()
                End If
            End If
            If TheclsContactHelper.DBIndex > TheclsContactHelper.TheContactsItemIDs.Count Then
                TheclsContactHelper.LastContact()
            End If
            If NoneFound Then
                NoneFound = False
                RaiseEvent PresentBrailleInfo("", False)
                RaiseEvent PresentSpeechInfo("", False)
            Else
                PresentCurrentData()
            End If
        End Sub

        ''' <summary>
        ''' The message text S is not used; the handler only plays the error beep without waiting.
        ''' </summary>
        Private Sub TheContact_ErrorBeep(ByVal S As String)
            Pronto.Audio.beep(Pronto.Audio.enBeep.ErrorBeep, False)
        End Sub

        ''' <summary>
        ''' The field number is passed on ByRef, so a change made by a NewSpeechField handler
        ''' reaches the original caller's variable through this method.
        ''' </summary>
        Private Sub TheContact_NewSpeechField(ByRef FieldNumber As Integer)
            RaiseEvent NewSpeechField(FieldNumber)
        End Sub

        Private Sub TheContact_NewBrailleField(ByRef FieldNumber As Integer)
            RaiseEvent NewBrailleField(FieldNumber)
        End Sub

        Private Sub TheContact_NewDisplayDetailBrailleField(ByRef FieldNumber As Integer)
            RaiseEvent NewDisplayDetailBrailleField(FieldNumber)
        End Sub

        ''' <summary>
        ''' Pure pass-through to the helper. ContactsWritten is passed by reference, so whatever
        ''' count the helper stores ends up in the caller's variable.
        ''' </summary>
        Public Sub WriteContactDataInCSVFileHelper(ByVal strContactSelectionTypPara As String, strContactDataFieldsTypPara As String, ByVal strFileNameAndPath As String,
                                                    ByRef ContactsWritten As Integer)
            TheclsContactHelper.WriteContactDataInCSVFileFkt(strContactSelectionTypPara, strContactDataFieldsTypPara, strFileNameAndPath, ContactsWritten)
        End Sub


    End Class

#End Region

#Region "clsContactStrings"

    ''' <summary>
    ''' Plain text holder with English defaults set in the constructor. Messages use "$" as the
    ''' place for a value, and the two info formats use numbered placeholders {0}..{4}.
    ''' </summary>
    Private Class clsContactStrings

        Public txt_ApplicationContacts As String

        Public MsgBoxAskRemoveToEmailWithoutAddressMsg As String
        Public MsgBoxAskDeleteMsg As String
        Public MsgBoxRestoreDefaultSettings As String
        Public txt_Defaults As String
        Public txt_TelefoneMask As String
        Public txt_EMailMask As String
        Public txt_BirthdayMask As String
        Public txt_CompanyMask As String

        Public txt_Free1 As String
        Public txt_Free2 As String

        Public txt_LastName As String
        Public txt_FirstName As String

        Public txt_HomeCity As String
        Public txt_Birthday As String
        Public txt_CompanyName As String
        Public txt_Categories As String

        Public txt_SearchNotFound As String
        Public txt_NoData As String
        Public txt_SearchNotFoundUntilEnd As String
        Public txt_SearchNotFoundUntilTop As String

        Public txt_BRLInfoFormat As String
        Public txt_SPCInfoFormat As String

        Public txt_SelectedDisplayMasterMask As String
        Public txt_FavoriteMasksLoaded As String
        Public txt_FavoriteDisplayMasterMask_NotFound As String
        Public txt_FavoriteDisplayDetailMask_NotFound As String
        Public txt_FavoriteEditMask_NotFound As String

        Public MsgBoxFile_Written As String
        Public MsgBoxFolder_Written As String
        Public MsgBoxFile_Read As String
        Public MsgBoxFile_ReadDuration As String
        Public MsgBoxFile_WriteDuration As String
        Public MsgBoxFile_ContactsInDatabase As String
        Public MsgBoxFile_ReplaceContactsInDatabaseWithReadContacts As String
        Public MsgBoxFile_AddReadContactsToContactsInDatabase As String
        Public MsgBoxFile_FileWritingFailed As String

        Public MsgBoxWritten_CountContacts As String
        Public MsgBoxRead_CountContacts As String

        Public Sub New()

            Me.txt_ApplicationContacts = "contacts"

            Me.MsgBoxAskRemoveToEmailWithoutAddressMsg = "This contact has no EMail address entry. Do you want to return to the Email without a email address?"
            Me.MsgBoxAskDeleteMsg = "delete contact ?"
            Me.MsgBoxRestoreDefaultSettings = "Do you want to restore the default settings?"

            Me.txt_Defaults = "Defaults"
            Me.txt_TelefoneMask = "Telefon mask"
            Me.txt_EMailMask = "EMail maske"
            Me.txt_BirthdayMask = "Birthday mask"
            Me.txt_CompanyMask = "Company address"
            Me.txt_Free1 = "Free 1"
            Me.txt_Free2 = "Free 2"
            Me.txt_LastName = "Last name"
            Me.txt_FirstName = "First name"
            Me.txt_HomeCity = "Homecity"
            Me.txt_Birthday = "Birthday"
            Me.txt_CompanyName = "Company name"
            Me.txt_Categories = "Categories"

            Me.txt_SearchNotFound = "$ not found"
            Me.txt_NoData = "no data"
            Me.txt_SearchNotFoundUntilEnd = "$ not found searching forward until the last contact, start over at the first contact"
            Me.txt_SearchNotFoundUntilTop = "$ not found searching backwards until the first contact, start over at the last contact"

            ' ChrW(228) inserts that character by code point instead of as a literal in the
            ' source. GetInk and DoTag handle the same code point, so these texts survive an RTF
            ' round trip.
            Me.txt_BRLInfoFormat = "Feldname: {0} Feldinhalt: {1} Feldposition: {2} Datensatz: {3} von: {4} Datens" + ChrW(228) + "tzen"
            Me.txt_SPCInfoFormat = "Feldname: {0} Feldinhalt: {1} Feldposition: {2} Datensatz: {3} von: {4} Datens" + ChrW(228) + "tzen"

            Me.txt_SelectedDisplayMasterMask = "selected display master mask"
            Me.txt_FavoriteMasksLoaded = "favorite masks loaded"
            ' The three NotFound texts begin with a space, so they can be appended directly to a
            ' mask name.
            Me.txt_FavoriteDisplayMasterMask_NotFound = " favorite display master mask not found"
            Me.txt_FavoriteDisplayDetailMask_NotFound = " favorite display detail mask not found"
            Me.txt_FavoriteEditMask_NotFound = " favorite display edit mask not found"

            Me.MsgBoxFile_Written = "The file $ was written."
            Me.MsgBoxFolder_Written = "The folder $ was written."
            Me.MsgBoxFile_Read = "The file $ was read."
            Me.MsgBoxFile_ReadDuration = "The file was read in $ seconds."
            Me.MsgBoxFile_WriteDuration = "The file was written in $ seconds."

            Me.MsgBoxFile_ContactsInDatabase = "The database currently contains $ contacts."

            ' These prompts begin with a space so they can follow another message, such as the
            ' contact count text, in one line.
            Me.MsgBoxFile_ReplaceContactsInDatabaseWithReadContacts = " Do you want to replace the contacts in the database with the read contacts ?"
            Me.MsgBoxFile_AddReadContactsToContactsInDatabase = " Do you want to add the read contacts to the contacts in the database ?"
            Me.MsgBoxFile_FileWritingFailed = "An error occurred while file writing $ ."
            Me.MsgBoxWritten_CountContacts = "$ contacts were written."
            Me.MsgBoxRead_CountContacts = "$ contacts have been read."

        End Sub

    End Class

#End Region

End Class

Friend Module body

    ''' <summary>
    ''' Builds a minimal RTF document from plain text and returns it as 1252-encoded bytes with one
    ''' trailing zero byte. decode_rtf reads this format back.
    ''' </summary>
    Public Function GetInk(ByVal txt As String) As Byte()

        ' Backslash and braces are RTF's own signs, so they go in as hex escapes, the backslash first.
        txt = txt.Replace("\", "\'5c").Replace("{", "\'7b").Replace("}", "\'7d")
        ' The seven listed characters become \'xx hex escapes, the same codes DoTag turns back
        ' into characters. The backslash was escaped before this, so these new backslashes are not
        ' escaped again.
        txt = txt.Replace("" & ChrW(228), "\'e4")
        txt = txt.Replace("ö", "\'f6")
        txt = txt.Replace("ü", "\'fc")
        txt = txt.Replace("Ä", "\'c4")
        txt = txt.Replace("Ö", "\'d6")
        txt = txt.Replace("Ü", "\'dc")
        txt = txt.Replace("ß", "\'df")

        Dim tmp As String = ""
        'Den Text wandeln in den notacion =>  content = "\u" + Chr(12288).ToString() + "?"
        Dim c As Char
        For Each c In txt
            If Convert.ToInt32(c) > 255 Then
                tmp &= "\u" & Convert.ToInt32(c).ToString & "?"
            Else
                tmp &= c
            End If
        Next

        ' rtf1 opens the group at depth 1, the only depth that decode_rtf and DoTag write out.
        Dim rtftext As String = "{\rtf1 " & tmp & "}"

        Dim tmpenc As Encoding = Encoding.GetEncoding(1252)
        Dim rtf_buff() As Byte
        ReDim rtf_buff(rtftext.Length)
        ' GetBytes returns a new array, replacing the one just dimensioned. With a single-byte
        ' code page it holds one byte per character.
        rtf_buff = tmpenc.GetBytes(rtftext)
        ' ReDim takes an upper bound, so this grows the array to Length+1 elements and keeps the
        ' bytes. The extra last element becomes the zero terminator. For example, "a" gives
        ' "{\rtf1 a}" with 9 characters, so 10 bytes are returned.
        ReDim Preserve rtf_buff(rtftext.Length)
        rtf_buff(rtftext.Length) = &H0

        Return rtf_buff

    End Function

    ''' <summary>
    ''' Decodes every byte with code page 1252, including a trailing zero byte from GetInk.
    ''' decode_rtf reads that zero after the closing brace at depth 0 and so does not output it.
    ''' </summary>
    Public Function get_str(ByVal b() As Byte) As String
        'Das byte[] in einen string wandeln
        'BTW: Die RichTextBox kann das byte Array. Nur leider wird es nicht in Unicode umgewandelt
        Dim tmpenc As Encoding = Encoding.GetEncoding(1252)
        Dim tmp As String = tmpenc.GetString(b, 0, b.GetLength(0))
        Return tmp
    End Function

    ''' <summary>
    ''' One pass over the characters, tracking brace depth and whether a control word is being
    ''' collected in s_temp. Text is written only at depth 1 and only outside control words, so
    ''' nested groups such as font tables add nothing.
    ''' </summary>
    Public Function decode_rtf(ByVal rtf_str As String) As String

        'Das ganze hat 2 grosse Hutdine 1. \f \cf etc.. 2 \u780 \'fc'c3'9f 
        'Damit das richtig funktioniert m¸ssen alle \f \cf schon naus sein und alle unicodeBlocks zusammen.
        'Der Parser ist einfach aber schon nicht mehr so einfach
        'Kann nichts vertragen wie 2 Leerzeichen oder so.. oder gar enter

        Dim c As Char
        Dim output_str As String = ""
        Dim bracket_level As Integer = 0
        Dim is_tag As Integer = 0
        Dim s_temp As String = ""

        ' An escaped space is turned into a plain space first, so it is treated as a delimiter or
        ' text by the space case, not as a hex escape.
        rtf_str = rtf_str.Replace("\'20", " ")

        bracket_level = 0 'tiefe im text
        is_tag = 0 'tag(\... oder content\r\n)

        ' Trace of "{\rtf1 Gr\'7b}": "{" sets depth 1; "rtf1" is collected and ended by the space,
        ' adding nothing. "G" and "r" are written out. The three characters "'7b" end the escape
        ' at once and give "{". "}" returns to depth 0, so the result is "Gr{".
        For Each c In rtf_str

            Select Case c
                ' Opening or closing a group first ends any control word still being collected, so
                ' it is handled at the depth it was written in.
                Case "{"c
                    'd hier das Ende des vergangen Tags
                    If is_tag > 0 Then
                        DoTag(s_temp, bracket_level, output_str)
                    End If
                    'V Eine Tag‰tefe weiter
                    bracket_level += 1
                    'Neuer Content
                    is_tag = 0
                Case "}"c
                    'd hier das Ende des vergangen Tags
                    If is_tag > 0 Then
                        DoTag(s_temp, bracket_level, output_str)
                    End If
                    'V Eine Tag‰tefe weniger
                    bracket_level = bracket_level - 1
                    'Neuer Content tag oder block
                    is_tag = 0
                ' A backslash always starts a new control word. A word still being collected ends
                ' first, so "\par\par" gives two entries, not one.
                Case "\"c
                    'd hier das Ende des vergangen Tags
                    If is_tag > 0 Then
                        DoTag(s_temp, bracket_level, output_str)
                    End If
                    'V neuer Tag
                    is_tag = 1
                    s_temp = ""
                ' A space that ends a control word is its delimiter and is dropped. Any other
                ' space is kept, but only at depth 1.
                Case " "c
                    'Tag beendet
                    If is_tag > 0 Then
                        'm¸sste schon alles sein aus dem tag wir packen es an den Bestimmungsort
                        DoTag(s_temp, bracket_level, output_str)
                        is_tag = 0 'Neuer content tag oder block
                    ElseIf bracket_level = 1 Then
                        'nur schreiben wenn kein tag und Bracken Tiefe 1 ist
                        output_str &= " "
                    End If

                ' Line breaks end a pending control word and are never copied to the output. Line
                ' breaks in the text come only from \par.
                Case Chr(13), Chr(10)
                    If is_tag > 0 Then
                        'So sollte es aber auch nur kommen
                        'm¸sste schon alles sein aus dem tag wir packen es an den Bestimmungsort
                        DoTag(s_temp, bracket_level, output_str)
                    End If
                    is_tag = 0
                Case Else
                    'Alles das nichts mit Tags und soweiter zutun hat kommt direct raus
                    If is_tag = 0 And bracket_level = 1 Then output_str &= c

                    If is_tag = 1 Then
                        'Die Tagnamen sammlen
                        s_temp &= c
                        ' Hex escapes have no delimiter, so they end as soon as the quote and two
                        ' digits are collected, e.g. "'e4". Text right after them, such as
                        ' "\'e4n", then counts as content.
                        If s_temp.Length = 3 AndAlso s_temp.StartsWith("'") Then
                            'Wird immer einen unicodeBlock geben
                            DoTag(s_temp, bracket_level, output_str)
                            is_tag = 0 'Neuer content tag oder block
                        ElseIf s_temp.Length >= 3 AndAlso s_temp.StartsWith("u") AndAlso Not Char.IsNumber(s_temp.Chars(s_temp.Length - 1)) Then
                            'Wird immer einen unicodeBlock geben
                            DoTag(s_temp, bracket_level, output_str)
                            is_tag = 0 'Neuer content tag oder block
                        End If
                    End If
            End Select
        Next
        ' Trim removes spaces and line breaks at both ends, including the vbCr from a trailing
        ' \par.
        decode_rtf = output_str.Trim
        Exit Function
    End Function

    ''' <summary>
    ''' Has an effect only at depth 1. Control words not listed, such as rtf1, and hex escapes other
    ''' than the ten listed ones add nothing.
    ''' </summary>
    Private Sub DoTag(ByVal Tag As String, ByVal level As Integer, ByRef str As String)
        ' Control words at other depths are dropped along with their group's text.
        If level = 1 Then 'Elementhirachie Tiefe ->{
            'Mal sehen was du anstelle machen be level 2 oder te
            If Tag.StartsWith("u") Then
                Try
                    ' Drops the leading "u" and the trailing fallback character: "u12288?" gives
                    ' the substring "12288" and appends ChrW(12288).
                    Dim i As Integer = Convert.ToInt32(Tag.Substring(1, Tag.Length - 2))
                    str &= ChrW(i)
                Catch ex As Exception
                    ' If the digits do not form a number, only the fallback character is written,
                    ' so the text keeps one character in place of the escape.
                    str &= Tag.Substring(Tag.Length - 1, 1) 'macht keinen Sinn aber wir geben was aus
                End Try
            Else

                Select Case Tag
                    ' par becomes a single carriage return, not CR plus LF.
                    Case "par"
                        str &= vbCr
                    Case "'e4"
                        str &= "" & ChrW(228)
                    Case "'f6"
                        str &= "ö"
                    Case "'fc"
                        str &= "ü"
                    Case "'c4"
                        str &= "Ä"
                    Case "'d6"
                        str &= "Ö"
                    Case "'dc"
                        str &= "Ü"
                    Case "'df"
                        str &= "ß"
                    ' These three undo the first escapes made by GetInk, so a backslash and braces
                    ' in the text come back as literal characters.
                    Case "'5c"
                        str &= "\"
                    Case "'7b"
                        str &= "{"
                    Case "'7d"
                        str &= "}"
                End Select
            End If

        End If
    End Sub

End Module

Public Class clsContactDefines

    ''' <summary>
    ''' The explicit values 0..2 give each import/export kind a fixed integer.
    ''' </summary>
    Enum enImportExportTyp
        ImportExportTyp_VCardFileWithOneOrManyVCards = 0
        ImportExportTyp_AllVCardFilesInFolder = 1
        ImportExportTyp_CSVFile = 2
    End Enum

    ''' <summary>
    ''' Base file names, without an extension; the C_FILENAME_TYP constants below carry the leading
    ''' dot so they can be appended directly.
    ''' </summary>
    Public Const C_FILENAME_DEFAULT As String = "Pronto_Contacts"
    Public Const C_FILENAME__AUTOSAVE_DEFAULT As String = "Pronto_Contacts_AutoSave"
    Public Const C_FILENAME__AUTOSAVE_BAK_DEFAULT As String = "Pronto_Contacts_AutoSave_Bak"
    Public Const C_FOLDERNAME__AUTOSAVE_DEFAULT As String = "CONTACT"

    Public Const C_FILENAME_TYP_XML As String = ".xml"
    Public Const C_FILENAME_TYP_BIN As String = ".bin"
    Public Const C_FILENAME_TYP_CSV As String = ".csv"
    Public Const C_FILENAME_TYP_VCF As String = ".vcf"

    ''' <summary>
    ''' Wildcard form as used by file-system search patterns, unlike the dotted extension constants
    ''' above.
    ''' </summary>
    Public Const C_VCARD_SEARCHPATTERN_FILE_EXT As String = "*.VCF"

    Public Const C_FOLDERNAME_IMPORT_DEFAULT As String = "Contact"
    Public Const C_FOLDERNAME_EXPORT_DEFAULT As String = "Contact"

    ''' <summary>
    ''' Selection types are plain string values, so they are compared by exact text: a changed
    ''' spelling does not match.
    ''' </summary>
    Public Const C_CONTACTSELECTIONTYPE_ALL As String = "CONTACTSELECTIONTYPE_ALL"
    Public Const C_CONTACTSELECTIONTYPE_ALLFILTERED As String = "CONTACTSELECTIONTYPE_ALLFILTERED"
    Public Const C_CONTACTSELECTIONTYPE_CURRENT As String = "CONTACTSELECTIONTYPE_CURRENT"

    ''' <summary>
    ''' These values carry the C_ prefix inside the string as well. Code that compares them must use
    ''' the constants, not the names without the prefix.
    ''' </summary>
    Public Const C_CONTACTDATAFIELDSTYPE_ALL As String = "C_CONTACTDATAFIELDSTYPE_ALL"
    Public Const C_CONTACTDATAFIELDSTYPE_DISPLAYMASK As String = "C_CONTACTDATAFIELDSTYPE_DISPLAYMASK"
    Public Const C_CONTACTDATAFIELDSTYPE_DETAILMASK As String = "C_CONTACTDATAFIELDSTYPE_DETAILMASK"
    Public Const C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK As String = "C_CONTACTDATAFIELDSTYPE_DISPLAYANDDETAILMASK"

End Class
