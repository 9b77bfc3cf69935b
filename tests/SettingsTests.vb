''' <summary>The user's selections, the mask profiles and sort settings, the field names and the log.</summary>
Public Class SettingsTests

    <Fact>
    Public Sub SelectionsSurviveARestart()
        Dim objApp As clsAppContacts = StartApp()
        clsXMLContactUser.Set_ContactUserGeneral("LISTTYP", "33,19")
        clsXMLContactUser.Set_ContactUserGeneral("FILTERTYP", "[FirstName] = $")
        clsXMLContactUser.Write_ContactUserGeneral(clsXMLContactUser.SettingContactUserGeneral)
        objApp = StartApp(False)
        Assert.Equal("33,19", clsXMLContactUser.Get_ContactUserSelected("LISTTYP"))
        Assert.Equal("", clsXMLContactUser.Get_ContactUserSelected("EDITTYP"))
        Assert.Equal({"33,19", "23,33,31,25,29", "[FirstName] = $"}, {objApp.txtListType.Text, objApp.txtEditType.Text, objApp.txtFilterType.Text})
    End Sub

    <Fact>
    Public Sub MaskProfilePositionsAndSortSurviveARestart()
        StartApp()
        Assert.Equal(7, clsContactSettings.GetMaskProfilesCount)
        Assert.Equal("Defaults", clsContactSettings.GetMaskProfile(0).strMaskProfileName)
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(2)
        clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(3)
        clsContactSettings.ActiveSetting_SortFieldSelected = "[Birthday]"
        Dim objApp As clsAppContacts = StartApp(False)
        Assert.Equal({"2", "0", "3"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition, clsContactSettings.ActiveSetting_EditMaskProfilePosition})
        Assert.Equal(clsContactSettings.GetMaskProfile(3).strMaskProfileFields, clsContactSettings.ActiveSetting_EditMaskProfileFields)
        Assert.Equal("[Birthday]", objApp.txtSortType.Text)
    End Sub

    <Fact>
    Public Sub FieldNamesSurviveARestart()
        StartApp()
        clsXMLContactLang.Set_LocalisedOrUserFieldName(33, clsXMLContactLang.enLangStringType.EN_LANG_LONG_USER, "Surname")
        clsXMLContactLang.Set_LocalisedOrUserFieldName(33, clsXMLContactLang.enLangStringType.EN_LANG_SHORT_USER, "SN")
        clsXMLContactLang.Save_UserFieldNames()
        StartApp(False)
        Reset_LocalisedFieldName()
        Assert.Equal({"Surname", "SN", "FirstName"}, {Get_LocalisedFieldNameLong(33), Get_LocalisedFieldNameShort(33), Get_LocalisedFieldNameLong(23)})
    End Sub

    <Fact>
    Public Sub DamagedSettingsFileGivesTheStandardOnes()
        StartApp()
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(4)
        File.WriteAllText(Path.Combine(Pronto.Strings.Pathes.User, "CONTACT", clsContactSettings.C_FILENAME_SETTINGS), "<broken")
        StartApp(False)
        Assert.Equal("0", clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
        Assert.Equal(7, clsContactSettings.GetMaskProfilesCount)
        Assert.Equal("23,33,31,25,29", clsContactSettings.GetMaskProfile(99).strMaskProfileFields)
    End Sub

    <Fact>
    Public Sub MasterMaskStepsFollowTheParting()
        Dim objApp As clsAppContacts = StartApp()
        clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 2
        Click(objApp, objApp.MenuDisplayMasterMaskNext)
        Assert.Equal({"1", "1", "1"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition, clsContactSettings.ActiveSetting_EditMaskProfilePosition})
        Assert.Equal(clsContactSettings.GetMaskProfile(1).strMaskProfileFields, objApp.txtEditType.Text)
        clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 1
        Click(objApp, objApp.MenuDisplayMasterMaskNext)
        Assert.Equal({"2", "2", "1"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition, clsContactSettings.ActiveSetting_EditMaskProfilePosition})
        clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = 0
        Click(objApp, objApp.MenuDisplayMasterMaskPrevious)
        Assert.Equal({"1", "2"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition})
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(6)
        Click(objApp, objApp.MenuDisplayMasterMaskNext)
        Assert.Equal("6", clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
        Click(objApp, objApp.MenuFavoriteSettings_Load)
        Assert.Equal({"0", "0", "0"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition, clsContactSettings.ActiveSetting_EditMaskProfilePosition})
    End Sub

    <Fact>
    Public Sub LogMarkerFileStartsTheLogOnTheStorageCard()
        NewFolders()
        File.WriteAllText(Path.Combine(Pronto.Strings.Pathes.User, "Contacts_Log_Level_Basic.xml"), "")
        StartApp(False)
        Assert.True(File.Exists(Path.Combine(Pronto.Strings.Pathes.StorageCard, "Pronto_Contacts_Log.txt")))
    End Sub

End Class
