Imports System.Reflection

''' <summary>The dialogs the main window opens, and what their OK and Cancel change in it.</summary>
Public Class DialogTests

    ''' <summary>
    ''' Each test starts on the first record of the sorted list. As the mask test shows, that is the
    ''' contact entered second, not the first.
    ''' </summary>
    Private Shared Function AppWithContacts() As clsAppContacts
        Dim objApp As clsAppContacts = StartApp()
        EnterContact(objApp, True, "FirstName", "Ann", "LastName", "Smith", "Email1Address", "ann@example.org")
        EnterContact(objApp, True, "FirstName", "Bob", "LastName", "Jones", "HomeTelephoneNumber", "221")
        Click(objApp, objApp.MenuNBFirstRec)
        Return objApp
    End Function

    ''' <summary>What the window's activation does, where no window manager activates it.</summary>
    Private Shared Sub Activate(ByVal objForm As Form)
        ' OnActivated is protected on Form, so reflection finds it with the NonPublic and Instance
        ' flags and invokes it with empty event args. This raises the form's Activated handlers
        ' just as a real activation would.
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objForm, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Renames the LastName field through two dialogs: first the field list, then the name editor
    ''' for the chosen field. The list dialog is activated by hand before its items are searched, so
    ''' whatever the form does on activation has already run.
    ''' </summary>
    Private Shared Sub SelectFieldName(ByVal objApp As clsAppContacts, ByVal strLong As String, ByVal strShort As String, ByVal strButton As String)
        Click(objApp, objApp.MenuFieldNames)
        Dim objNames As frmSelectFieldNames = OpenForm(Of frmSelectFieldNames)()
        Activate(objNames)
        ' Items are matched by their text. If none reads LastName, FindIndex returns -1 and the
        ' list is left with no selection.
        objNames.LBFields.SelectedIndex = objNames.LBFields.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString = "LastName")
        objNames.ButtonOk.PerformClick()
        Dim objName As frmSelectFieldName = OpenForm(Of frmSelectFieldName)()
        objName.TB_FieldNameLong.Text = strLong
        objName.TB_FieldNameShort.Text = strShort
        ' Only the exact string OK confirms; any other value, not just Cancel, cancels.
        If strButton = "OK" Then objName.BT_OK.PerformClick() Else objName.BT_Cancel.PerformClick()
        Pump(objApp)
    End Sub

    <Fact>
    Public Sub FieldNamesAreRenamed()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' Two steps right from the first field reach the last-name field, where the display shows
        ' the field name followed by its content.
        Click(objApp, objApp.MenuNBOneFieldRight)
        Click(objApp, objApp.MenuNBOneFieldRight)
        Assert.Equal("LastName Jones", objApp.txtDisplay.Text)
        ' Cancel must leave the name unchanged even though new long and short names were typed.
        SelectFieldName(objApp, "Surname", "SN", "Cancel")
        Assert.Equal("LastName Jones", objApp.txtDisplay.Text)
        ' Confirming the default long name together with the localised default short name stores
        ' nothing, so the user field-name table stays empty.
        SelectFieldName(objApp, "LastName", Get_LocalisedFieldNameShort(33), "OK")
        Assert.Empty(clsXMLContactUser.SettingContactUserGeneral.FieldNames)
        ' An empty long name is refused with a message box. After it is answered the long name
        ' still reads LastName and the name dialog stays open, so the next lines type into that
        ' same form.
        SelectFieldName(objApp, "", "SN", "OK")
        AnswerMsgBox(objApp, "OK")
        Assert.Equal("LastName", Get_LocalisedFieldNameLong(33))
        ' Only the long name is retyped; the short name SN entered before the error is kept.
        OpenForm(Of frmSelectFieldName)().TB_FieldNameLong.Text = "Surname"
        OpenForm(Of frmSelectFieldName)().BT_OK.PerformClick()
        Pump(objApp)
        ' The display uses the short name and the speech text uses the long name.
        Assert.Equal("SN Jones", objApp.txtDisplay.Text)
        Assert.Equal("Surname Jones", objApp.txtSpeech.Text)
    End Sub

    <Fact>
    Public Sub MaskProfileChangesTheContactLine()
        Dim objApp As clsAppContacts = AppWithContacts()
        Click(objApp, objApp.MenuSelectMaskProfile)
        Dim objMask As frmSelectMask = OpenForm(Of frmSelectMask)()
        Assert.Equal("Defaults", objMask.CB_DisplayMasterMask.Text)
        ' Choosing the profile at index 2 and then Cancel must leave the contact line as it was.
        objMask.CB_DisplayMasterMask.SelectedIndex = 2
        objMask.BT_Cancel.PerformClick()
        Pump(objApp)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        ' The test keeps driving the object from the first opening, which relies on the menu
        ' showing that same instance again.
        Click(objApp, objApp.MenuSelectMaskProfile)
        objMask.CB_DisplayMasterMask.SelectedIndex = 2
        objMask.CB_EditMask.SelectedIndex = 3
        objMask.CB_Parting.SelectedIndex = 0
        objMask.BT_OK.PerformClick()
        Pump(objApp)
        ' With OK, the list and edit types take the chosen profile's values and the contact line
        ' switches to last name first.
        Assert.Equal({"33,23,19,20,21", "33,23,4,1"}, {objApp.txtListType.Text, objApp.txtEditType.Text})
        Assert.Equal("Jones Bob", objApp.txtDisplay.Text)
        Assert.Equal("0", clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition)
        ' Sorted by the display master mask, a new master mask sorts the list again: by first name here.
        clsContactSettings.ActiveSetting_SortByDisplayMasterMask = 1
        ' Profile 0 brings back the first-name-first line. Because the list is sorted by the
        ' master mask, the first record becomes the contact whose first name sorts first.
        Click(objApp, objApp.MenuSelectMaskProfile)
        objMask.CB_DisplayMasterMask.SelectedIndex = 0
        objMask.BT_OK.PerformClick()
        Pump(objApp)
        Click(objApp, objApp.MenuNBFirstRec)
        Assert.Equal("Ann Smith", objApp.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub TypeDialogsChangeListAndEditType()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' The list-type command is called directly on the window instead of through a menu item.
        objApp.DoListType()
        Dim objType As frmSelectType = OpenForm(Of frmSelectType)()
        Assert.Equal("Defaults", objType.LB_Types.Text)
        ' Profile 2 gives the same list type as mask profile 2 in the test above. Braille field
        ' mode 1 is stored in the user settings under BRFIELDMODE.
        objType.LB_Types.SelectedIndex = 2
        objType.CB_BrailleFieldMode.SelectedIndex = 1
        objType.BT_OK.PerformClick()
        Pump(objApp)
        Assert.Equal("33,23,19,20,21", objApp.txtListType.Text)
        Assert.Equal("1", clsXMLContactUser.Get_ContactUserSelected("BRFIELDMODE"))
        Assert.Equal("Jones Bob", objApp.txtDisplay.Text)
        ' Cancel on the edit-type dialog keeps the edit type at its starting value, whatever was
        ' selected.
        objApp.DoEditType()
        objType = OpenForm(Of frmSelectType)()
        objType.LB_Types.SelectedIndex = 3
        objType.BT_Cancel.PerformClick()
        Pump(objApp)
        Assert.Equal("23,33,31,25,29", objApp.txtEditType.Text)
        objApp.DoListType()
        objType = OpenForm(Of frmSelectType)()
        ' The name button opens a naming dialog on top of the type dialog. Its OK appends the name
        ' to the type list at index 7 at once, without Pump, and leaves the selection on index 2,
        ' the type chosen earlier.
        objType.BT_Name.PerformClick()
        Dim objName As frmSetTypeName = OpenForm(Of frmSetTypeName)()
        objName.txtName.Text = "mine"
        objName.btnOK.PerformClick()
        Assert.Equal("mine", objType.LB_Types.Items(7))
        Assert.Equal(2, objType.LB_Types.SelectedIndex)
    End Sub

    <Fact>
    Public Sub FilterRestrictsAndNoFilterLiftsIt()
        Dim objApp As clsAppContacts = AppWithContacts()
        ' No-filter is disabled while no filter is active.
        Assert.False(objApp.MenuSelectNoFilter.Enabled)
        Click(objApp, objApp.MenuSelectFilter)
        Dim objFilter As frmSelectFilter = OpenForm(Of frmSelectFilter)()
        ' Only one contact matches sm, so the next-record command cannot leave it.
        objFilter.TB_FilterValue.Text = "sm"
        objFilter.BT_OK.PerformClick()
        Pump(objApp)
        Assert.Equal("Ann Smith", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuNBNextRec)
        Assert.Equal("Ann Smith", objApp.txtDisplay.Text)
        ' Lifting the filter brings the other contact back as the first record.
        Click(objApp, objApp.MenuSelectNoFilter)
        Click(objApp, objApp.MenuNBFirstRec)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuSelectFilter)
        ' Reopening the dialog shows an empty filter value.
        Assert.Equal("", objFilter.TB_FilterValue.Text)
        ' Rule 1 is a first-name range rule. The edit dialog shows its text, with $ where the
        ' filter value goes.
        objFilter.LB_Rules.SelectedIndex = 1
        objFilter.BT_EditRule.PerformClick()
        Dim objRule As frmEditFilterRule = OpenForm(Of frmEditFilterRule)()
        Assert.Equal("[FirstName] &>= $, and [FirstName] < +", objRule.txtName.Text)
        objRule.txtName.Text = "[HomeTelephoneNumber] = $"
        objRule.btnOK.PerformClick()
        objFilter.TB_FilterValue.Text = "221"
        objFilter.BT_OK.PerformClick()
        Pump(objApp)
        ' The window shows the edited rule as the filter type, and only the contact with number
        ' 221 matches it.
        Assert.Equal("[HomeTelephoneNumber] = $", objApp.txtFilterType.Text)
        Assert.Equal("Bob Jones 221", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuSelectFilter)
        ' Cancel keeps the filter value that is already active.
        objFilter.BT_Cancel.PerformClick()
        Pump(objApp)
        Assert.Equal("221", objApp.txtFilter.Text)
    End Sub

End Class
