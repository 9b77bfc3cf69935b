Partial Public Class clsAppContacts
    Inherits Form

    Partial Public Class clsContactPresenter

        ''' <summary>
        ''' PresentInfo raises both events with an empty string and then formats with whatever that
        ''' string holds afterwards. If nothing fills it, the output is empty.
        ''' </summary>
        Public Event GetBRLInfoFormat As GetBRLInfoFormatEventHandler
        Public Event GetSPCInfoFormat As GetSPCInfoFormatEventHandler

        ''' <summary>The settings it presents with; the main window's SetPresenterSettings sets them.</summary>
        Public DisplayMasterMaskFields As String = ""
        ''' <summary>
        ''' The mask strings are parsed again on every use and never cached, so a new value takes
        ''' effect at the next read.
        ''' </summary>
        Public DisplayDetailMaskFields As String = ""
        Public EditMaskFields As String = ""
        ''' <summary>
        ''' Only BRFieldNamesAndValues puts the short field name before the braille text. Speech
        ''' always gets the long name.
        ''' </summary>
        Public BrailleFieldMode As BRFieldModes
        ''' <summary>
        ''' Used by DoRestrict and MatchesCondition. An empty FilterValue keeps every contact and
        ''' never evaluates the rule.
        ''' </summary>
        Public FilterRule As String = ""
        Public FilterValue As String = ""
        ''' <summary>
        ''' Square brackets are expected. SortKey trims them, so "[FileAs]" reads the FileAs field,
        ''' and IsBirthdaySort passes the bracketed text unchanged.
        ''' </summary>
        Public SortField As String = "[FileAs]"
        ''' <summary>
        ''' When True, contacts sort by ContactLine, and SortField is ignored, including the
        ''' birthday sort.
        ''' </summary>
        Public SortByDisplayMasterMask As Boolean

        ''' <summary>0: the contact line; 1 to n: the fields of the display detail mask.</summary>
        Public CurrentDisplayPosition As Integer

        ''' <summary>
        ''' Holds the birthday-sort data between ClearSpecificSort, InsertSpecificSortData,
        ''' FinishSpecificSort and GetDBIndex inside DoSort. SortKey also uses it to compute the day
        ''' difference.
        ''' </summary>
        Private ReadOnly m_objSpecificSort As New clsContactSpecificSort

        ''' <summary>
        ''' Each presenter builds its own helper around itself and wires the helper's four events
        ''' here, before any navigation or sort call uses TheclsContactHelper.
        ''' </summary>
        Public Sub New()
            TheclsContactHelper = New clsContactHelper(Me)
            AddHandler TheclsContactHelper.ErrorBeep, AddressOf TheContact_ErrorBeep
            AddHandler TheclsContactHelper.NewSpeechField, AddressOf TheContact_NewSpeechField
            AddHandler TheclsContactHelper.NewBrailleField, AddressOf TheContact_NewBrailleField
            AddHandler TheclsContactHelper.NewDisplayDetailBrailleField, AddressOf TheContact_NewDisplayDetailBrailleField
        End Sub

#Region "Fields and lines"

        ''' <summary>The FieldCode numbers of a field string such as "23,33,31,25,29".</summary>
        Public Shared Function MaskFieldNumbers(ByVal strMask As String) As List(Of Integer)
            Dim lstFields As New List(Of Integer)
            Dim intField As Integer
            For Each strField As String In FillCollection(strMask)
                ' Entries that are not integers, or whose field code is empty, are dropped. Order
                ' and duplicates are kept. For example, "23, x, 33" gives 23 and 33 when both
                ' codes exist.
                If Integer.TryParse(strField.Trim, intField) AndAlso FieldCode(intField).Length > 0 Then lstFields.Add(intField)
            Next
            Return lstFields
        End Function

        Private Function DetailFields() As List(Of Integer)
            ' Parses the detail mask afresh on each call. CurrentFieldCodeNumber may call it
            ' twice.
            Return MaskFieldNumbers(DisplayDetailMaskFields)
        End Function

        ''' <summary>The values of the display master mask fields, the contact's line.</summary>
        Public Function ContactLine(ByVal objContact As clsDataRecordContact) As String
            Dim lstValues As New List(Of String)
            For Each intField As Integer In MaskFieldNumbers(DisplayMasterMaskFields)
                Dim strValue As String = clsDataRecordContactHelper.GetField(objContact, FieldCode(intField))
                ' Empty values are skipped so the line gets no double spaces. FirstName "Ann",
                ' empty MiddleName and LastName "Lee" give "Ann Lee".
                If strValue.Length > 0 Then lstValues.Add(strValue)
            Next
            Return String.Join(" ", lstValues)
        End Function

        Public ReadOnly Property CurrentFieldCodeNumber As Integer
            Get
                ' Position p maps to the p-th detail field: with detail mask "23,33", position 2
                ' gives 33. Position 0, or one past the end, falls back to the first master field,
                ' and to 0 when the master mask is empty.
                If CurrentDisplayPosition > 0 AndAlso CurrentDisplayPosition <= DetailFields.Count Then Return DetailFields(CurrentDisplayPosition - 1)
                Dim lstMaster As List(Of Integer) = MaskFieldNumbers(DisplayMasterMaskFields)
                Return If(lstMaster.Count > 0, lstMaster(0), 0)
            End Get
        End Property

        Public ReadOnly Property CurrentFieldText As String
            Get
                ' At position 0 the text is the whole contact line rather than one field.
                If CurrentDisplayPosition = 0 Then Return ContactLine(GetCurrentContact)
                Return clsDataRecordContactHelper.GetField(GetCurrentContact, FieldCode(CurrentFieldCodeNumber))
            End Get
        End Property

        Public ReadOnly Property CurrentFieldIsEmailAddress As Boolean
            Get
                ' Tests the field code name by prefix, so any code starting "Email" counts. The
                ' contact line at position 0 never does.
                Return CurrentDisplayPosition > 0 AndAlso FieldCode(CurrentFieldCodeNumber).StartsWith("Email")
            End Get
        End Property

        Private Shared Function IsPhoneField(ByVal intField As Integer) As Boolean
            Dim strCode As String = FieldCode(intField)
            ' For example, CarTelephoneNumber and HomeFaxNumber match by suffix, while PagerNumber
            ' must match exactly.
            Return strCode.EndsWith("TelephoneNumber") OrElse strCode.EndsWith("FaxNumber") OrElse strCode = "PagerNumber"
        End Function

        Public ReadOnly Property CurrentFieldIsPhoneNumber As Boolean
            Get
                Return CurrentDisplayPosition > 0 AndAlso IsPhoneField(CurrentFieldCodeNumber)
            End Get
        End Property

        Public Function EmailAddresses(ByRef intCount As Integer) As clsEmailAddresses
            Dim objAddresses As New clsEmailAddresses
            ' Relies on the three e-mail field numbers being a consecutive run from Email1Address
            ' to Email3Address. intCount reports the collection's Count after the adds.
            For intField As Integer = FieldNum("Email1Address") To FieldNum("Email3Address")
                objAddresses.Add(intField, clsDataRecordContactHelper.GetField(GetCurrentContact, FieldCode(intField)))
            Next
            intCount = objAddresses.Count
            Return objAddresses
        End Function

        ''' <summary>The telephone, fax and pager numbers of the current contact.</summary>
        Public Function PhoneNumbers() As clsPhoneNumbers
            Dim objNumbers As New clsPhoneNumbers
            ' Scans field numbers 1 to FieldMaxIndex - 1, so 0 and FieldMaxIndex itself are never
            ' tested.
            For intField As Integer = 1 To FieldMaxIndex - 1
                If IsPhoneField(intField) Then objNumbers.Add(intField, clsDataRecordContactHelper.GetField(GetCurrentContact, FieldCode(intField)))
            Next
            Return objNumbers
        End Function

        Public Function SelectedContacts(ByVal strContactSelectionTyp As String) As List(Of clsDataRecordContact)
            Return TheclsContactHelper.SelectedContacts(strContactSelectionTyp)
        End Function

        Public Function GetCurrentContact() As clsDataRecordContact
            ' The current contact lives in clsDataRecordsMainManager, and the presenter keeps no
            ' copy. Every call reads the shared one.
            Return clsDataRecordsMainManager.TheContact
        End Function

        Public Function IsTheContactNothing() As Boolean
            Return TheclsContactHelper.IsTheContactNothing
        End Function

        Public Function GetSortIndex() As Integer
            ' DBIndex is a 1-based position in TheContactsItemIDs, as NavigateToContact's
            ' 1-to-count check shows.
            Return TheclsContactHelper.DBIndex
        End Function

        Public Function GetSortedContactsCount() As Integer
            Return TheclsContactHelper.TheContactsItemIDs.Count
        End Function

#End Region

#Region "Present and navigate"

        Public Sub PresentCurrentData()
            ' With no current contact, both outputs get empty text with the flag False, and the
            ' field position is left alone.
            If IsTheContactNothing() Then
                RaiseEvent PresentBrailleInfo("", False)
                RaiseEvent PresentSpeechInfo("", False)
                Exit Sub
            End If
            ' Clamps the position after the detail mask shrank. For example, position 7 with four
            ' detail fields becomes 4.
            If CurrentDisplayPosition > DetailFields.Count Then CurrentDisplayPosition = DetailFields.Count
            If CurrentDisplayPosition = 0 Then
                RaiseEvent PresentBrailleInfo(ContactLine(GetCurrentContact), True)
                RaiseEvent PresentSpeechInfo(ContactLine(GetCurrentContact), True)
            Else
                Dim intField As Integer = CurrentFieldCodeNumber
                Dim strBraille As String = CurrentFieldText
                ' The short name is added only to the braille text. Speech below always uses the
                ' long name.
                If BrailleFieldMode = BRFieldModes.BRFieldNamesAndValues Then strBraille = Get_LocalisedFieldNameShort(intField) & " " & strBraille
                RaiseEvent PresentBrailleInfo(strBraille, True)
                RaiseEvent PresentSpeechInfo(Get_LocalisedFieldNameLong(intField) & " " & CurrentFieldText, True)
            End If
        End Sub

        Private Sub PresentInfo()
            ' With no contact there is nothing to format, so the plain empty presentation is used
            ' instead.
            If IsTheContactNothing() Then
                PresentCurrentData()
                Exit Sub
            End If
            Dim strBRLFormat As String = ""
            Dim strSPCFormat As String = ""
            RaiseEvent GetBRLInfoFormat(strBRLFormat)
            RaiseEvent GetSPCInfoFormat(strSPCFormat)
            ' The format placeholders are {0} long field name, {1} field text, {2} display
            ' position, {3} sort position and {4} list count. For example, "{1} ({3}/{4})" can
            ' give "Lee, Ann (3/25)". At position 0, {0} names the first master field while {1} is
            ' the whole line.
            Dim objValues() As Object = {Get_LocalisedFieldNameLong(CurrentFieldCodeNumber), CurrentFieldText, CurrentDisplayPosition, GetSortIndex, GetSortedContactsCount}
            RaiseEvent PresentBrailleInfo(String.Format(strBRLFormat, objValues), True)
            RaiseEvent PresentSpeechInfo(String.Format(strSPCFormat, objValues), True)
        End Sub

        Private Sub MoveField(ByVal intDelta As Integer)
            ' Clamps to 0..detail count. For example, "5right" from position 2 with 6 detail
            ' fields stops at 6. A move that cannot change the position signals an error instead.
            Dim intNew As Integer = Math.Max(0, Math.Min(DetailFields.Count, CurrentDisplayPosition + intDelta))
            If intNew = CurrentDisplayPosition Then
                TheclsContactHelper.SignalError()
            Else
                CurrentDisplayPosition = intNew
            End If
        End Sub

        ''' <summary>
        ''' Moves through the sorted list ("first", "prev", "10prev", "next", "10next", "last";
        ''' "prevNS"/"nextNS" without speech) or the fields ("home", "end", "left", "right", "5left",
        ''' "5right"), shows the field's details ("info") or the current data again ("current").
        ''' </summary>
        Public Sub Navigate(ByVal strCommand As String)
            ' Unknown commands, including "info" and "current", move nothing and only present
            ' again.
            Select Case strCommand
                Case "first" : TheclsContactHelper.FirstContact()
                Case "last" : TheclsContactHelper.LastContact()
                Case "prev", "prevNS" : TheclsContactHelper.MoveContact(-1)
                Case "next", "nextNS" : TheclsContactHelper.MoveContact(1)
                Case "10prev" : TheclsContactHelper.MoveContact(-10)
                Case "10next" : TheclsContactHelper.MoveContact(10)
                Case "home" : CurrentDisplayPosition = 0
                Case "end" : CurrentDisplayPosition = DetailFields.Count
                Case "left" : MoveField(-1)
                Case "right" : MoveField(1)
                Case "5left" : MoveField(-5)
                Case "5right" : MoveField(5)
            End Select
            If strCommand = "info" Then
                PresentInfo()
            Else
                PresentCurrentData()
            End If
            ' The second argument is False only for commands ending in "NS".
            TheclsContactHelper.AnnounceField(CurrentDisplayPosition, Not strCommand.EndsWith("NS"))
        End Sub

        Public Sub NavigateToContact(ByVal intSortPosition As Integer)
            ' An out-of-range position keeps the current contact and signals an error. Either way,
            ' the data is presented again.
            If intSortPosition < 1 OrElse intSortPosition > GetSortedContactsCount() Then
                TheclsContactHelper.SignalError()
            Else
                TheclsContactHelper.DBIndex = intSortPosition
            End If
            Navigate("current")
        End Sub

        ''' <summary>Goes to the first contact in list order whose line starts with the text, ignoring case.</summary>
        Public Sub NavigateToContactStartsWith(ByVal strStartsWith As String)
            Dim intPosition As Integer = 0
            For Each intItemID As Integer In TheclsContactHelper.TheContactsItemIDs
                ' Counts in step with the list, so the value is the 1-based sort position
                ' NavigateToContact expects.
                intPosition += 1
                If ContactLine(clsDataRecordsMainManager.TheContactWithItemID(intItemID)).StartsWith(strStartsWith, StringComparison.CurrentCultureIgnoreCase) Then
                    NavigateToContact(intPosition)
                    Exit Sub
                End If
            Next
            ' 0 is never a valid position, so no match ends in the error signal and the unchanged
            ' contact being presented.
            NavigateToContact(0)
        End Sub

#End Region

#Region "Filter and sort"

        ''' <summary>
        ''' With a filter value, keeps the contacts that match the filter rule; with none, all. A
        ''' rule is conditions "[Field] op operand" joined by ", and" or ", or"; op is one of =, &lt;&gt;,
        ''' &lt;, &lt;=, &gt;, &gt;= (a leading &amp; is allowed); operand $ is the filter value, + the
        ''' value with its last character raised by one, any other text is taken as it is.
        ''' </summary>
        Private Sub DoRestrict()
            ' Rebuilds the list from the full store, in store order. Sorting is a separate step.
            TheclsContactHelper.TheContactsItemIDs.Clear()
            For Each objContact As clsDataRecordContact In clsDataRecordsMainManager.TheContactsAll.m_aryLiContactsAll
                If FilterValue.Length = 0 OrElse MatchesFilter(objContact) Then TheclsContactHelper.TheContactsItemIDs.Add(objContact.ItemID)
            Next
            NoneFound = TheclsContactHelper.TheContactsItemIDs.Count = 0
        End Sub

        Private Function MatchesFilter(ByVal objContact As clsDataRecordContact) As Boolean
            ' Starts True with "and", so the first condition alone decides the start value. Later
            ' ones combine strictly left to right with no precedence: "a, or b, and c" is (a or b)
            ' and c.
            Dim boResult As Boolean = True
            Dim strJoin As String = "and"
            For Each strCondition As String In FilterRule.Split(","c)
                strCondition = strCondition.Trim
                ' A join word stays in force. A condition without one uses the previous
                ' condition's join.
                For Each strWord As String In {"and ", "or "}
                    If strCondition.StartsWith(strWord, StringComparison.OrdinalIgnoreCase) Then
                        strJoin = strWord.Trim.ToLower
                        strCondition = strCondition.Substring(strWord.Length).Trim
                    End If
                Next
                Dim boCondition As Boolean = MatchesCondition(objContact, strCondition)
                boResult = If(strJoin = "or", boResult Or boCondition, boResult And boCondition)
            Next
            Return boResult
        End Function

        Private Function MatchesCondition(ByVal objContact As clsDataRecordContact, ByVal strCondition As String) As Boolean
            Dim intClose As Integer = strCondition.IndexOf("]"c)
            ' A condition without a leading "[" or without "]" never matches.
            If Not strCondition.StartsWith("[") OrElse intClose < 0 Then Return False
            Dim strValue As String = clsDataRecordContactHelper.GetField(objContact, strCondition.Substring(1, intClose - 1))
            Dim strRest As String = strCondition.Substring(intClose + 1).Trim.TrimStart("&"c)
            ' Two-character operators are tried first, so "<=5" is not read as "<" with operand
            ' "=5".
            For Each strOperator As String In {"<=", ">=", "<>", "=", "<", ">"}
                If strRest.StartsWith(strOperator) Then
                    Dim strOperand As String = strRest.Substring(strOperator.Length).Trim
                    If strOperand = "$" Then
                        strOperand = FilterValue
                    ElseIf strOperand = "+" Then
                        ' For example, filter value "Ma" gives "Mb", so "[LastName] >= $, and
                        ' [LastName] < +" keeps names starting with "Ma". DoRestrict only reaches
                        ' here when FilterValue is not empty.
                        strOperand = FilterValue.Substring(0, FilterValue.Length - 1) & ChrW(AscW(FilterValue(FilterValue.Length - 1)) + 1)
                    End If
                    Dim intCompare As Integer = String.Compare(strValue, strOperand, StringComparison.CurrentCultureIgnoreCase)
                    Select Case strOperator
                        Case "<=" : Return intCompare <= 0
                        Case ">=" : Return intCompare >= 0
                        Case "<>" : Return intCompare <> 0
                        Case "=" : Return intCompare = 0
                        Case "<" : Return intCompare < 0
                        Case Else : Return intCompare > 0
                    End Select
                End If
            Next
            ' Text after the field with no known operator makes the condition false.
            Return False
        End Function

        Private Function IsBirthdaySort() As Boolean
            ' The birthday order applies only when not sorting by the master mask and the sort
            ' helper recognises SortField.
            Return Not SortByDisplayMasterMask AndAlso m_objSpecificSort.IsSpecificSort(SortField)
        End Function

        ''' <summary>What a contact is sorted by: the contact line, the sort field, or the days to its next birthday.</summary>
        Private Function SortKey(ByVal intItemID As Integer) As String
            Dim objContact As clsDataRecordContact = clsDataRecordsMainManager.TheContactWithItemID(intItemID)
            If SortByDisplayMasterMask Then Return ContactLine(objContact)
            ' A contact without a birthday passes "" instead of Nothing.
            If IsBirthdaySort() Then Return m_objSpecificSort.GetMonthAndDayDifferenceFromNow(If(objContact.BirthdayInternString, ""))
            Return clsDataRecordContactHelper.GetField(objContact, SortField.Trim("["c, "]"c))
        End Function

        Private Function CompareContacts(ByVal intItemID1 As Integer, ByVal intItemID2 As Integer) As Integer
            Dim intCompare As Integer = String.Compare(SortKey(intItemID1), SortKey(intItemID2), StringComparison.CurrentCultureIgnoreCase)
            ' Equal keys fall back to ItemID order, so the comparison is total and the sorted
            ' order is repeatable.
            Return If(intCompare <> 0, intCompare, intItemID1.CompareTo(intItemID2))
        End Function

        Private Sub DoSort()
            Dim lstIDs As List(Of Integer) = TheclsContactHelper.TheContactsItemIDs
            If IsBirthdaySort() Then
                m_objSpecificSort.ClearSpecificSort()
                For i As Integer = 0 To lstIDs.Count - 1
                    ' i is the 0-based list index. Below, ranks 1 to Count are asked back, and
                    ' each answer is used as a 0-based index into lstIDs.
                    m_objSpecificSort.InsertSpecificSortData(i, lstIDs(i), SortKey(lstIDs(i)))
                Next
                m_objSpecificSort.FinishSpecificSort()
                Dim lstSorted As New List(Of Integer)
                For i As Integer = 1 To lstIDs.Count
                    lstSorted.Add(lstIDs(m_objSpecificSort.GetDBIndex(i)))
                Next
                ' lstIDs is the helper's own list, so it is cleared and refilled in place rather
                ' than replaced.
                lstIDs.Clear()
                lstIDs.AddRange(lstSorted)
            Else
                lstIDs.Sort(AddressOf CompareContacts)
            End If
        End Sub

        Private Sub DoSortMySort()
            DoSort()
        End Sub

#End Region

#Region "Edit and delete"

        Public Sub AddNewContact()
            Dim objContact As clsDataRecordContact = clsDataRecordsMainManager.AddContact()
            ' The new ID is appended unsorted at the end, and DBIndex becomes Count, the new last
            ' position.
            TheclsContactHelper.TheContactsItemIDs.Add(objContact.ItemID)
            TheclsContactHelper.DBIndex = TheclsContactHelper.TheContactsItemIDs.Count
        End Sub

        Public Sub GetContactField(ByVal strFieldCode As String, ByRef strValue As String)
            strValue = clsDataRecordContactHelper.GetField(GetCurrentContact, strFieldCode)
        End Sub

        Public Sub PutContactField(ByVal strFieldCode As String, ByVal strValue As String, ByRef boValChanged As Boolean)
            Dim strOld As String = clsDataRecordContactHelper.GetField(GetCurrentContact, strFieldCode)
            clsDataRecordContactHelper.SetField(GetCurrentContact, strFieldCode, strValue)
            ' Compares the value read back after the write with the one before, so writing the
            ' same text reports no change.
            boValChanged = clsDataRecordContactHelper.GetField(GetCurrentContact, strFieldCode) <> strOld
        End Sub

        Public Sub SortIndexToLastContact()
            TheclsContactHelper.LastContact()
        End Sub

        Public Sub SetCurrentContact()
            TheclsContactHelper.SetCurrentContact()
        End Sub

        ''' <summary>When a name or the company changed and file-as did not, file-as is made again from them.</summary>
        Private Sub RenewFileAs(ByVal boFileAsChanged As Boolean, ByVal boLastNameOrFirstNameOrCompanyChanged As Boolean)
            Dim objContact As clsDataRecordContact = GetCurrentContact()
            ' Skips when the file-as text was edited by hand or no name or company changed.
            If objContact Is Nothing OrElse boFileAsChanged OrElse Not boLastNameOrFirstNameOrCompanyChanged Then Exit Sub
            ' LastName "Lee" with FirstName "Ann" gives "Lee, Ann". Only one of them gives that
            ' name alone. Neither gives CompanyName.
            Dim strNames As String = If(objContact.LastName, "")
            If Not String.IsNullOrEmpty(objContact.FirstName) Then
                If strNames.Length > 0 Then strNames &= ", "
                strNames &= objContact.FirstName
            End If
            objContact.FileAs = If(strNames.Length > 0, strNames, objContact.CompanyName)
        End Sub

        Public Sub UpdateContact(ByVal boFileAsChanged As Boolean, ByVal boLastNameOrFirstNameOrCompanyChanged As Boolean)
            RenewFileAs(boFileAsChanged, boLastNameOrFirstNameOrCompanyChanged)
            PrepareLines()
        End Sub

        ''' <summary>
        ''' Like UpdateContact, but only moves the changed contact to its place in the sorted list,
        ''' its position with it (the edit dialog's SetCurrentContact reads it next);
        ''' PrepareLinesAfterUpdateOrInsert then finds and presents it.
        ''' </summary>
        Public Sub UpdateContactMySort(ByVal boFileAsChanged As Boolean, ByVal boLastNameOrFirstNameOrCompanyChanged As Boolean, ByVal boNewContact As Boolean)
            RenewFileAs(boFileAsChanged, boLastNameOrFirstNameOrCompanyChanged)
            If IsTheContactNothing() Then Exit Sub
            Dim lstIDs As List(Of Integer) = TheclsContactHelper.TheContactsItemIDs
            Dim intItemID As Integer = TheclsContactHelper.ItemId
            ' The ID is taken out first so the scan does not compare the contact with itself.
            lstIDs.Remove(intItemID)
            Dim intPosition As Integer = 0
            ' Inserts after every contact that sorts at or before it, the same place a full
            ' CompareContacts sort gives. For example, keys "A", "C", "D" and changed key "B" give
            ' index 1 and DBIndex 2.
            While intPosition < lstIDs.Count AndAlso CompareContacts(intItemID, lstIDs(intPosition)) >= 0
                intPosition += 1
            End While
            lstIDs.Insert(intPosition, intItemID)
            TheclsContactHelper.DBIndex = intPosition + 1
        End Sub

        Private Sub RemoveCurrentContact()
            ' Captured before removal. After removal, the same 1-based index points at the
            ' following contact. Min clamps at the end: deleting 5 of 5 gives 4, and deleting the
            ' only contact gives 0.
            Dim intIndex As Integer = TheclsContactHelper.DBIndex
            TheclsContactHelper.TheContactsItemIDs.Remove(TheclsContactHelper.ItemId)
            clsDataRecordsMainManager.DeleteContact(GetCurrentContact)
            TheclsContactHelper.DBIndex = Math.Min(intIndex, TheclsContactHelper.TheContactsItemIDs.Count)
        End Sub

        ''' <summary>The current contact leaves the store; the next one, else the previous, becomes current.</summary>
        Public Sub DeleteContact()
            If IsTheContactNothing() Then Exit Sub
            RemoveCurrentContact()
            PrepareLines()
        End Sub

        Public Sub DeleteContactMySort()
            If IsTheContactNothing() Then Exit Sub
            RemoveCurrentContact()
            ' Presents straight away instead of rebuilding the lines.
            PresentCurrentData()
        End Sub

        Public Sub RefreshContacts()
            PrepareLines()
        End Sub

#End Region

#Region "Search"

        Private Function ContactContains(ByVal intItemID As Integer, ByVal strText As String, ByVal boSearchDetailToo As Boolean) As Boolean
            Dim objContact As clsDataRecordContact = clsDataRecordsMainManager.TheContactWithItemID(intItemID)
            Dim lstFields As List(Of Integer) = MaskFieldNumbers(DisplayMasterMaskFields)
            ' A field in both masks is tested twice, which does not change the result. Matching is
            ' a case-insensitive substring test.
            If boSearchDetailToo Then lstFields.AddRange(DetailFields)
            For Each intField As Integer In lstFields
                If clsDataRecordContactHelper.GetField(objContact, FieldCode(intField)).IndexOf(strText, StringComparison.CurrentCultureIgnoreCase) >= 0 Then Return True
            Next
            Return False
        End Function

        ''' <summary>Looks for the text from position intFrom towards intTo; on a find that contact becomes current.</summary>
        Private Function Search(ByVal strText As String, ByVal boSearchDetailToo As Boolean, ByVal intFrom As Integer, ByVal intTo As Integer, ByVal intStep As Integer, ByVal enNotFound As SearchResult) As SearchResult
            If GetSortedContactsCount() = 0 Then Return SearchResult.SearchNoData
            ' When intFrom is already past intTo in the step's direction, the loop runs zero times
            ' and enNotFound is returned with the current contact kept.
            For intPosition As Integer = intFrom To intTo Step intStep
                If ContactContains(TheclsContactHelper.TheContactsItemIDs(intPosition - 1), strText, boSearchDetailToo) Then
                    TheclsContactHelper.DBIndex = intPosition
                    Return SearchResult.SearchOK
                End If
            Next
            Return enNotFound
        End Function

        Public Function SearchFromFirstContact(ByVal strText As String, ByVal boSearchDetailToo As Boolean) As SearchResult
            Return Search(strText, boSearchDetailToo, 1, GetSortedContactsCount, 1, SearchResult.SearchNotFound)
        End Function

        Public Function SearchFromLastContact(ByVal strText As String, ByVal boSearchDetailToo As Boolean) As SearchResult
            Return Search(strText, boSearchDetailToo, GetSortedContactsCount, 1, -1, SearchResult.SearchNotFound)
        End Function

        Public Function SearchNextContact(ByVal strText As String, ByVal boSearchDetailToo As Boolean) As SearchResult
            ' Starts one past the current contact so it cannot match itself again. At the last
            ' position the range is empty, giving SearchAtBottom.
            Return Search(strText, boSearchDetailToo, GetSortIndex + 1, GetSortedContactsCount, 1, SearchResult.SearchAtBottom)
        End Function

        Public Function SearchPrevContact(ByVal strText As String, ByVal boSearchDetailToo As Boolean) As SearchResult
            ' Mirrors the next search. From position 1 the range is empty, giving SearchAtTop.
            Return Search(strText, boSearchDetailToo, GetSortIndex - 1, 1, -1, SearchResult.SearchAtTop)
        End Function

#End Region

    End Class

End Class
