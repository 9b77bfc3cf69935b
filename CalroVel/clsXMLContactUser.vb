Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization

''' <summary>
''' The user's own settings, kept in the user folder: the current selections (one value per
''' section name of clsContactGlobal and "BRFIELDMODE"), the field strings the user named per
''' section, the user's field labels, and the general settings.
''' </summary>
Public Class clsXMLContactUser

    ''' <summary>
    ''' Both file names are resolved by UserFile into the autosave folder under the user folder, so
    ''' the two files always sit side by side.
    ''' </summary>
    Public Const C_FILENAME_USER As String = "ContactUser.xml"
    Public Const C_FILENAME_SETTINGSGENERAL As String = "ContactSettingsGeneral.xml"

    ''' <summary>One stored value: Key is the section, Name names the value where a section holds several.</summary>
    Public Class clsUserSetting
        ''' <summary>
        ''' In FieldNames entries, Key is "LONG" or "SHORT" and Name is the name of a field of
        ''' ContactFieldNamesUser; in Named entries, Name is the string's display name.
        ''' </summary>
        <XmlAttribute()> Public Key As String = ""
        <XmlAttribute()> Public Name As String = ""
        <XmlAttribute()> Public Value As String = ""
    End Class

    Public Class clsContactUserGeneral
        ''' <summary>
        ''' Set_ContactUserGeneral keeps at most one entry per Key here, and Set_NamedString keeps
        ''' at most one entry per Key and Name pair in Named.
        ''' </summary>
        Public Selected As New List(Of clsUserSetting)
        Public Named As New List(Of clsUserSetting)
        Public FieldNames As New List(Of clsUserSetting)
    End Class

    ''' <summary>Nonzero = on.</summary>
    Public Class clsContactUserSettingsGeneral
        ''' <summary>
        ''' The value 1 is what applies when the settings file is missing or unreadable, because
        ''' Read_ContactSettingsGeneral then falls back to a new instance.
        ''' </summary>
        Public SaveAutoSaveBinContactsDataRecordFileAtSuspend As Integer = 1
        Public SaveAutoSaveBinContactsDataRecordFileAtDataChanged As Integer = 1
    End Class

    ''' <summary>
    ''' Shared state: the Read_ methods replace it, the Set_ methods change it in memory, and
    ''' Write_ContactUserGeneral saves the whole object.
    ''' </summary>
    Public Shared SettingContactUserGeneral As New clsContactUserGeneral
    Public Shared SettingContactUserSettingsGeneral As New clsContactUserSettingsGeneral

    Private Shared Function UserFile(ByVal strFileName As String) As String
        ' Example: a file name "ContactUser.xml" becomes the user folder, then the autosave folder
        ' name, then "ContactUser.xml".
        Return Path.Combine(Pronto.Strings.Pathes.User, clsContactDefines.C_FOLDERNAME__AUTOSAVE_DEFAULT, strFileName)
    End Function

    ''' <summary>Reads an XML settings file; Nothing when it is missing or damaged.</summary>
    Public Shared Function ReadSettingsFile(Of T)(ByVal strFileName As String) As T
        Try
            Using objReader As New StreamReader(UserFile(strFileName))
                ' A new XmlSerializer for T is built on each call, so the file's root must match
                ' the class that WriteSettingsFile serialized.
                Return CType(New XmlSerializer(GetType(T)).Deserialize(objReader), T)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Sub WriteSettingsFile(ByVal strFileName As String, ByVal objSettings As Object)
        ' Creates the autosave folder on the first write; CreateDirectory does nothing when the
        ' folder already exists.
        Directory.CreateDirectory(Path.GetDirectoryName(UserFile(strFileName)))
        Using objWriter As New StreamWriter(UserFile(strFileName))
            ' The serializer uses the runtime type of objSettings, so the XML it writes can be
            ' read back with ReadSettingsFile of that same class.
            Dim objSerializer As New XmlSerializer(objSettings.GetType)
            objSerializer.Serialize(objWriter, objSettings)
        End Using
    End Sub

    Public Shared Sub Init()
        ' Resets only the in-memory values; neither file is touched until a write happens.
        SettingContactUserGeneral = New clsContactUserGeneral
        SettingContactUserSettingsGeneral = New clsContactUserSettingsGeneral
    End Sub

    Public Shared Sub Read_ContactUserSelected()
        ' When the file is missing or damaged, ReadSettingsFile returns Nothing, and If swaps in
        ' an empty instance so the lookups below walk empty lists.
        SettingContactUserGeneral = If(ReadSettingsFile(Of clsContactUserGeneral)(C_FILENAME_USER), New clsContactUserGeneral)
    End Sub

    Public Shared Sub Read_ContactSettingsGeneral()
        SettingContactUserSettingsGeneral = If(ReadSettingsFile(Of clsContactUserSettingsGeneral)(C_FILENAME_SETTINGSGENERAL), New clsContactUserSettingsGeneral)
    End Sub

    Public Shared Sub Write_ContactUserGeneral(ByVal objSettings As clsContactUserGeneral)
        WriteSettingsFile(C_FILENAME_USER, objSettings)
    End Sub

    Private Shared Function NewUserSetting(ByVal strKey As String, ByVal strName As String, ByVal strValue As String) As clsUserSetting
        Dim objSetting As New clsUserSetting
        objSetting.Key = strKey
        objSetting.Name = strName
        objSetting.Value = strValue
        Return objSetting
    End Function

    Public Shared Function Get_ContactUserSelected(ByVal strKey As String) As String
        ' Returns the first entry with a matching Key; an absent key and a stored empty value both
        ' give "".
        For Each objSetting As clsUserSetting In SettingContactUserGeneral.Selected
            If objSetting.Key = strKey Then Return objSetting.Value
        Next
        Return ""
    End Function

    Public Shared Sub Set_ContactUserGeneral(ByVal strKey As String, ByVal strValue As String)
        ' The loop runs backwards so that RemoveAt does not shift entries that are still to be
        ' checked; every older entry for the key goes. The change stays in memory until some later
        ' call writes the user file.
        For i As Integer = SettingContactUserGeneral.Selected.Count - 1 To 0 Step -1
            If SettingContactUserGeneral.Selected(i).Key = strKey Then SettingContactUserGeneral.Selected.RemoveAt(i)
        Next
        SettingContactUserGeneral.Selected.Add(NewUserSetting(strKey, "", strValue))
    End Sub

    ''' <summary>
    ''' The named strings a dialog offers for a section: the standard ones, then the user's; a
    ''' user's string of a standard one's name takes its place.
    ''' </summary>
    Public Shared Function Get_NamedStrings(ByVal strKey As String, ByVal lstStandard As List(Of clsContactSettings.clsMaskProfile)) As List(Of clsContactSettings.clsMaskProfile)
        ' Works on a copy so lstStandard keeps its order. Example: standard A, B, C with a user
        ' string named B gives A, C, B, because the user's B is appended after the standard B is
        ' removed.
        Dim lstNamed As New List(Of clsContactSettings.clsMaskProfile)(lstStandard)
        For Each objSetting As clsUserSetting In SettingContactUserGeneral.Named
            If objSetting.Key <> strKey Then Continue For
            For i As Integer = lstNamed.Count - 1 To 0 Step -1
                If lstNamed(i).strMaskProfileName = objSetting.Name Then lstNamed.RemoveAt(i)
            Next
            lstNamed.Add(New clsContactSettings.clsMaskProfile(objSetting.Name, objSetting.Value))
        Next
        Return lstNamed
    End Function

    ''' <summary>The position of the first named string of that value; 0 when there is none.</summary>
    Public Shared Function NamedStringPosition(ByVal lstNamed As List(Of clsContactSettings.clsMaskProfile), ByVal strValue As String) As Integer
        ' Matches on the fields value, not the name, so when two strings have equal fields the
        ' first one wins. The fallback 0 selects the first entry.
        For i As Integer = 0 To lstNamed.Count - 1
            If lstNamed(i).strMaskProfileFields = strValue Then Return i
        Next
        Return 0
    End Function

    Public Shared Sub Set_NamedString(ByVal strKey As String, ByVal strName As String, ByVal strValue As String)
        ' Replaces only the entry with the same Key and Name, then writes the whole shared object,
        ' including Selected, straight to the user file.
        For i As Integer = SettingContactUserGeneral.Named.Count - 1 To 0 Step -1
            If SettingContactUserGeneral.Named(i).Key = strKey AndAlso SettingContactUserGeneral.Named(i).Name = strName Then SettingContactUserGeneral.Named.RemoveAt(i)
        Next
        SettingContactUserGeneral.Named.Add(NewUserSetting(strKey, strName, strValue))
        Write_ContactUserGeneral(SettingContactUserGeneral)
    End Sub

    ''' <summary>The user's field labels (long and short) from the user file.</summary>
    Friend Shared Sub Load_ContactUserFieldNames(ByRef objLongUser As clsXMLContactLang.ContactFieldNamesUser, ByRef objShortUser As clsXMLContactLang.ContactFieldNamesUser)
        ' Reads from disk rather than the shared object, so labels come from the last saved user
        ' file.
        Dim objStored As clsContactUserGeneral = If(ReadSettingsFile(Of clsContactUserGeneral)(C_FILENAME_USER), New clsContactUserGeneral)
        For Each objSetting As clsUserSetting In objStored.FieldNames
            ' Names that match no field of ContactFieldNamesUser are skipped. Any Key other than
            ' "SHORT" is applied to the long labels.
            Dim objField As FieldInfo = GetType(clsXMLContactLang.ContactFieldNamesUser).GetField(objSetting.Name)
            If objField Is Nothing Then Continue For
            objField.SetValue(If(objSetting.Key = "SHORT", objShortUser, objLongUser), objSetting.Value)
        Next
    End Sub

    Friend Shared Sub Write_ContactUserFieldNames(ByVal objLongUser As clsXMLContactLang.ContactFieldNamesUser, ByVal objShortUser As clsXMLContactLang.ContactFieldNamesUser)
        ' The list is rebuilt from scratch and empty labels are left out. Example: a field with
        ' long label "Firm" and an empty short label stores one LONG entry only.
        SettingContactUserGeneral.FieldNames.Clear()
        For Each objField As FieldInfo In GetType(clsXMLContactLang.ContactFieldNamesUser).GetFields()
            For Each strKey As String In {"LONG", "SHORT"}
                Dim strValue As String = CStr(objField.GetValue(If(strKey = "SHORT", objShortUser, objLongUser)))
                If strValue.Length > 0 Then SettingContactUserGeneral.FieldNames.Add(NewUserSetting(strKey, objField.Name, strValue))
            Next
        Next
        ' Saves the whole shared object, so any unsaved Selected or Named changes in memory are
        ' written at the same time.
        Write_ContactUserGeneral(SettingContactUserGeneral)
    End Sub

End Class
