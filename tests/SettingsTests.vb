''' <summary>The user's selections, the mask profiles and sort settings, the field names and the log.</summary>
Public Class SettingsTests

    <Fact>
    Public Sub SelectionsSurviveARestart()
        Dim objApp As clsAppContacts = StartApp()
        ' The general settings are written and the window is restarted on the same folder. LISTTYP
        ' keeps the user's "33,19", while the unset EDITTYP reads as "" yet the window shows the
        ' default edit mask.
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
        ' A fresh folder gives seven mask profiles, and profile 0 is named "Defaults".
        Assert.Equal(7, clsContactSettings.GetMaskProfilesCount)
        Assert.Equal("Defaults", clsContactSettings.GetMaskProfile(0).strMaskProfileName)
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(2)
        clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(3)
        clsContactSettings.ActiveSetting_SortFieldSelected = "[Birthday]"
        ' The first restart rereads the written files. The positions come back as strings, and the
        ' edit mask fields follow profile 3. The sort field returns without an explicit write
        ' call.
        StartApp(False)
        Dim objApp As clsAppContacts = StartApp(False)
        Assert.Equal(7, clsContactSettings.GetMaskProfilesCount)
        Assert.Equal({"2", "0", "3"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition, clsContactSettings.ActiveSetting_EditMaskProfilePosition})
        Assert.Equal(clsContactSettings.GetMaskProfile(3).strMaskProfileFields, clsContactSettings.ActiveSetting_EditMaskProfileFields)
        Assert.Equal("[Birthday]", objApp.txtSortType.Text)
        ' Position 6 is the last of the seven profiles, so stepping further must beep an alert.
        ' Output is captured only from here on.
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(6)
        Dim objOutput As StringWriter = CaptureOutput()
        Click(objApp, objApp.MenuDisplayMasterMaskNext)
        Assert.Contains("beep: Alert", objOutput.ToString)
    End Sub

    <Fact>
    Public Sub FieldNamesSurviveARestart()
        StartApp()
        ' The long and short user names are saved before the restart. Field 23 has no user name,
        ' so it keeps "FirstName".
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
        ' Writing "<broken" over the settings file makes the restart fall back to the standard
        ' settings. Position 4 becomes "0", and profile 99, which does not exist, gives the
        ' default edit mask fields.
        File.WriteAllText(Path.Combine(Pronto.Strings.Pathes.User, "CONTACT", clsContactSettings.C_FILENAME_SETTINGS), "<broken")
        StartApp(False)
        Assert.Equal("0", clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
        Assert.Equal(7, clsContactSettings.GetMaskProfilesCount)
        Assert.Equal("23,33,31,25,29", clsContactSettings.GetMaskProfile(99).strMaskProfileFields)
    End Sub

    <Fact>
    Public Sub MasterMaskStepsFollowTheParting()
        Dim objApp As clsAppContacts = StartApp()
        ' Parting 2 moves the master, detail and edit profiles together. Parting 1 moves master
        ' and detail but leaves edit at 1. Parting 0 moves only the master profile.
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
        ' At the last profile, "next" stays on 6 instead of wrapping. Loading the favourite
        ' settings then resets all three positions to 0.
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(6)
        Click(objApp, objApp.MenuDisplayMasterMaskNext)
        Assert.Equal("6", clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
        Click(objApp, objApp.MenuFavoriteSettings_Load)
        Assert.Equal({"0", "0", "0"}, {clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition, clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition, clsContactSettings.ActiveSetting_EditMaskProfilePosition})
    End Sub

    ''' <summary>The log of a start, a read of a damaged file and a close, at the marker file's level.</summary>
    Private Shared Function LogOfARun(ByVal strMarker As String) As String
        ' A fresh folder, a marker file whose name sets the log level, and a three-byte contacts
        ' file. The run reads XML, confirms the dialog, dismisses the resulting message box and
        ' closes, so the log holds a start, a failure and an end.
        NewFolders()
        File.WriteAllText(Path.Combine(Pronto.Strings.Pathes.User, strMarker), "")
        File.WriteAllBytes(Path.Combine(Pronto.Strings.Pathes.StorageCard, "Pronto_Contacts.bin"), {&HFF, &HFF, &HFF})
        Dim objApp As clsAppContacts = StartApp(False)
        Click(objApp, objApp.MenuReadContactDataInXMLFile)
        OpenForm(Of frmWriteContactDataInXMLFile)().BT_OK.PerformClick()
        Pump(objApp)
        OpenForm(Of frmMessageBox)().btnOK.PerformClick()
        objApp.Close()
        Return File.ReadAllText(Path.Combine(Pronto.Strings.Pathes.StorageCard, "Pronto_Contacts_Log.txt"))
    End Function

    <Fact>
    Public Sub LogMarkerFileLogsFailuresAndCommandsByLevel()
        Dim strLog As String = LogOfARun("Contacts_Log_Level_Basic.xml")
        Assert.StartsWith("************************** Log Start", strLog)
        ' At the basic level the log has its start banner, exactly one line for the failed binary
        ' read and the closing memory figures, but no command names.
        Assert.Single(strLog.Split({vbLf}, StringSplitOptions.None), Function(l) l.Contains("***DataRecords_Read_Bin"))
        Assert.Matches("On End \*+\s+\S+Memory usable = [1-9]\d* KB physical = [1-9]", strLog)
        Assert.DoesNotContain("MakeReadContactDataFromFile", strLog)
        strLog = LogOfARun("Contacts_Log_Level_CaseExt.xml")
        ' The extended level also logs each menu command and handler, marked with "***" and "###".
        Assert.Contains("***MenuReadContactDataInXMLFile###", strLog)
        Assert.Contains("***MakeReadContactDataFromFile###", strLog)
    End Sub

End Class
