''' <summary>
''' The program's standard definitions, used at a first start and by "restore standard settings":
''' the standard mask profiles (also the named field strings the type dialogs offer) and the
''' standard filter rules.
''' </summary>
Public Class clsXMLContactDef

    ''' <summary>Names of the standard profiles and rules; LocalizeStrings may translate them.</summary>
    Public Class clsContactDefStrings
        Public txt_Defaults As String = "Defaults"
        Public txt_TelefoneMask As String = "Telefon mask"
        Public txt_EMailMask As String = "EMail maske"
        Public txt_BirthdayMask As String = "Birthday mask"
        Public txt_CompanyMask As String = "Company address"
        Public txt_Free1 As String = "Free 1"
        Public txt_Free2 As String = "Free 2"
        Public txt_LastNameStartsWith As String = "last name starts with"
        Public txt_FirstNameStartsWith As String = "first name starts with"
        Public txt_CompanyNameStartsWith As String = "company name starts with"
        Public txt_HomeCityIs As String = "home city is"
    End Class

    Public Shared Strings As New clsContactDefStrings

    Public Const C_STANDARD_FILTERRULE As String = "[LastName] &>= $, and [LastName] < +"

    Public Shared Sub Init(ByVal objFormReader As Pronto.FormReader)
        objFormReader.LocalizeStrings(Strings, clsContactGlobal.C_XMLCONTACTLANG, "")
    End Sub

    Public Shared Function StandardMaskProfiles() As List(Of clsContactSettings.clsMaskProfile)
        Dim lstProfiles As New List(Of clsContactSettings.clsMaskProfile)
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_Defaults, "23,33,31,25,29"))
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_TelefoneMask, "33,23,31,35,13,24,6"))
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_EMailMask, "33,23,19,20,21"))
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_BirthdayMask, "33,23,4,1"))
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_CompanyMask, "17,33,23,11,9,7,13"))
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_Free1, "22,31,35"))
        lstProfiles.Add(New clsContactSettings.clsMaskProfile(Strings.txt_Free2, "22,19"))
        Return lstProfiles
    End Function

    ''' <summary>Named filter rules: a name and the rule the filter dialog returns.</summary>
    Public Shared Function StandardFilterRules() As List(Of clsContactSettings.clsMaskProfile)
        Dim lstRules As New List(Of clsContactSettings.clsMaskProfile)
        lstRules.Add(New clsContactSettings.clsMaskProfile(Strings.txt_LastNameStartsWith, C_STANDARD_FILTERRULE))
        lstRules.Add(New clsContactSettings.clsMaskProfile(Strings.txt_FirstNameStartsWith, "[FirstName] &>= $, and [FirstName] < +"))
        lstRules.Add(New clsContactSettings.clsMaskProfile(Strings.txt_CompanyNameStartsWith, "[CompanyName] &>= $, and [CompanyName] < +"))
        lstRules.Add(New clsContactSettings.clsMaskProfile(Strings.txt_HomeCityIs, "[HomeAddressCity] = $"))
        Return lstRules
    End Function

End Class
