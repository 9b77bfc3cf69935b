Imports System.Xml
''' <summary>
''' Holds four label sets for contact fields in shared fields, so every caller in the process reads
''' and writes the same labels. Call Init first, then Localize_ContactLang, before using the lookup
''' or update methods.
''' </summary>
Class clsXMLContactLang

   ''' <summary>
   ''' Holds the long labels from the language file. It stays Nothing until Init runs.
   ''' </summary>
   Private Shared objclsContactFieldnameLang As ContactLang
   ''' <summary>
   ''' Holds the short labels from the language file. Until localization runs, each entry has the
   ''' same text as the matching long label.
   ''' </summary>
   Private Shared objclsContactFieldNameShort As ContactFieldNamesShort
   ''' <summary>
   ''' Holds the user-defined long labels. Every entry is "" until the user settings are loaded or
   ''' the setter writes it.
   ''' </summary>
   Private Shared objclsContactFieldnameLangUserSetting As ContactFieldNamesUser
    ''' <summary>
    ''' Holds the user-defined short labels. It has the same type as the long user set, so a member
    ''' added to ContactFieldNamesUser appears in both user sets at once.
    ''' </summary>
    Private Shared objclsContactFieldNameShortUserSetting As ContactFieldNamesUser
    ''' <summary>
    ''' Names the file used for both default sets. Long and short defaults are read from this one
    ''' file, and only the target object differs.
    ''' </summary>
    Private Const C_XMLCONTACTLANG As String = "CONTACT.XML"

    ''' <summary>
    ''' Selects which of the four label sets a lookup or update works on. The members have the
    ''' implicit values 0 to 3 in declaration order. Any other value makes the getter return "" and
    ''' makes the setter do nothing.
    ''' </summary>
    Public Enum enLangStringType
        ''' <summary>
        ''' Selects the long labels from the language file.
        ''' </summary>
        EN_LANG_LONG_DEFAULT
        ''' <summary>
        ''' Selects the short labels from the language file.
        ''' </summary>
        EN_LANG_SHORT_DEFAULT
        ''' <summary>
        ''' Selects the user-defined long labels.
        ''' </summary>
        EN_LANG_LONG_USER
        ''' <summary>
        ''' Selects the user-defined short labels.
        ''' </summary>
        EN_LANG_SHORT_USER
    End Enum

   ''' <summary>
   ''' Holds the default short labels. Each member starts with its own name as its text, exactly
   ''' like ContactLang, so short and long defaults read the same until localization replaces them.
   ''' </summary>
   Public Class ContactFieldNamesShort
      ''' <summary>
      ''' This member is field number 0 in both LocalisedOrUserFieldName and
      ''' Set_LocalisedOrUserFieldName.
      ''' </summary>
      Public Index As String = "Index"
      ''' <summary>
      ''' Field number 1, the first member after Index in both the getter and the setter. Right
      ''' after Init, LocalisedOrUserFieldName(1, EN_LANG_SHORT_DEFAULT) returns "Anniversary".
      ''' </summary>
      Public Anniversary As String = "Anniversary"
      ''' <summary>
      ''' Field number 2, read and written through Case 2 of both methods.
      ''' </summary>
      Public AssistantName As String = "AssistantName"
      ''' <summary>
      ''' Field number 3. Its text stays "AssistantTelephoneNumber" until something writes to it,
      ''' for example Set_LocalisedOrUserFieldName(3, EN_LANG_SHORT_DEFAULT, value).
      ''' </summary>
      Public AssistantTelephoneNumber As String = "AssistantTelephoneNumber"
      ''' <summary>
      ''' Field number 4. It is reached with enType EN_LANG_SHORT_DEFAULT, which has the value 1.
      ''' </summary>
      Public Birthday As String = "Birthday"
      ''' <summary>
      ''' Field number 5, the short default reached through Case 5.
      ''' </summary>
      Public Body As String = "Body"
      ''' <summary>
      ''' Field number 6. The digit in the name has no effect on the numbering, which comes only
      ''' from the Case labels.
      ''' </summary>
      Public Business2TelephoneNumber As String = "Business2TelephoneNumber"
      ''' <summary>
      ''' Field number 7, the first of the five BusinessAddress members, which take numbers 7 to 11.
      ''' </summary>
      Public BusinessAddressCity As String = "BusinessAddressCity"
      ''' <summary>
      ''' Field number 8. Right after Init, the getter returns "BusinessAddressCountry" for it with
      ''' EN_LANG_SHORT_DEFAULT.
      ''' </summary>
      Public BusinessAddressCountry As String = "BusinessAddressCountry"
      ''' <summary>
      ''' Field number 9, reached through Case 9 of both the getter and the setter.
      ''' </summary>
      Public BusinessAddressPostalCode As String = "BusinessAddressPostalCode"
      ''' <summary>
      ''' Field number 10, the BusinessAddress member that comes between the postal code (9) and the
      ''' street (11).
      ''' </summary>
      Public BusinessAddressState As String = "BusinessAddressState"
      ''' <summary>
      ''' Field number 11, the last of the BusinessAddress group.
      ''' </summary>
      Public BusinessAddressStreet As String = "BusinessAddressStreet"
      ''' <summary>
      ''' Field number 12. It has the same number in ContactLang and ContactFieldNamesUser, so one
      ''' number selects the matching label in every set.
      ''' </summary>
      Public BusinessFaxNumber As String = "BusinessFaxNumber"
      ''' <summary>
      ''' Field number 13, read through Case 13.
      ''' </summary>
      Public BusinessTelephoneNumber As String = "BusinessTelephoneNumber"
      ''' <summary>
      ''' Field number 14, written through Case 14 of Set_LocalisedOrUserFieldName.
      ''' </summary>
      Public CarTelephoneNumber As String = "CarTelephoneNumber"
      ''' <summary>
      ''' Field number 15. Right after Init, LocalisedOrUserFieldName(15, EN_LANG_SHORT_DEFAULT)
      ''' returns "Categories".
      ''' </summary>
      Public Categories As String = "Categories"
      ''' <summary>
      ''' Field number 16, the short default reached through Case 16.
      ''' </summary>
      Public Children As String = "Children"
      ''' <summary>
      ''' Field number 17, reached with I = 17 in both methods.
      ''' </summary>
      Public CompanyName As String = "CompanyName"
      ''' <summary>
      ''' Field number 18, the member placed between CompanyName (17) and Email1Address (19).
      ''' </summary>
      Public Department As String = "Department"
      ''' <summary>
      ''' Field number 19, the first of the three e-mail members, which take numbers 19 to 21.
      ''' </summary>
      Public Email1Address As String = "Email1Address"
      ''' <summary>
      ''' Field number 20, reached through Case 20.
      ''' </summary>
      Public Email2Address As String = "Email2Address"
      ''' <summary>
      ''' Field number 21, the last e-mail member.
      ''' </summary>
      Public Email3Address As String = "Email3Address"
      ''' <summary>
      ''' Field number 22. Right after Init, its text is "FileAs", the same as the long default at
      ''' number 22.
      ''' </summary>
      Public FileAs As String = "FileAs"
      ''' <summary>
      ''' Field number 23, reached with I = 23 in the getter and the setter.
      ''' </summary>
      Public FirstName As String = "FirstName"
      ''' <summary>
      ''' Field number 24, the first Home member. The Home members run from 24 to 31.
      ''' </summary>
      Public Home2TelephoneNumber As String = "Home2TelephoneNumber"
      ''' <summary>
      ''' Field number 25, the first of the HomeAddress members, which take numbers 25 to 29.
      ''' </summary>
      Public HomeAddressCity As String = "HomeAddressCity"
      ''' <summary>
      ''' Field number 26, reached through Case 26.
      ''' </summary>
      Public HomeAddressCountry As String = "HomeAddressCountry"
      ''' <summary>
      ''' Field number 27. Right after Init, the getter returns "HomeAddressPostalCode" for it.
      ''' </summary>
      Public HomeAddressPostalCode As String = "HomeAddressPostalCode"
      ''' <summary>
      ''' Field number 28, the HomeAddress member that comes before the street (29).
      ''' </summary>
      Public HomeAddressState As String = "HomeAddressState"
      ''' <summary>
      ''' Field number 29, the last HomeAddress member.
      ''' </summary>
      Public HomeAddressStreet As String = "HomeAddressStreet"
      ''' <summary>
      ''' Field number 30, reached through Case 30 of both methods.
      ''' </summary>
      Public HomeFaxNumber As String = "HomeFaxNumber"
      ''' <summary>
      ''' Field number 31, the last of the Home members.
      ''' </summary>
      Public HomeTelephoneNumber As String = "HomeTelephoneNumber"
      ''' <summary>
      ''' Field number 32, reached with I = 32.
      ''' </summary>
      Public JobTitle As String = "JobTitle"
      ''' <summary>
      ''' Field number 33. Right after Init, LocalisedOrUserFieldName(33, EN_LANG_SHORT_DEFAULT)
      ''' returns "LastName".
      ''' </summary>
      Public LastName As String = "LastName"
      ''' <summary>
      ''' Field number 34, reached through Case 34.
      ''' </summary>
      Public MiddleName As String = "MiddleName"
      ''' <summary>
      ''' Field number 35, the short default written by Set_LocalisedOrUserFieldName(35,
      ''' EN_LANG_SHORT_DEFAULT, value).
      ''' </summary>
      Public MobileTelephoneNumber As String = "MobileTelephoneNumber"
      ''' <summary>
      ''' Field number 36, reached with I = 36.
      ''' </summary>
      Public OfficeLocation As String = "OfficeLocation"
      ''' <summary>
      ''' Field number 37, the first of the OtherAddress members, which take numbers 37 to 41.
      ''' </summary>
      Public OtherAddressCity As String = "OtherAddressCity"
      ''' <summary>
      ''' Field number 38, reached through Case 38.
      ''' </summary>
      Public OtherAddressCountry As String = "OtherAddressCountry"
      ''' <summary>
      ''' Field number 39, the OtherAddress postal code member.
      ''' </summary>
      Public OtherAddressPostalCode As String = "OtherAddressPostalCode"
      ''' <summary>
      ''' Field number 40, reached with I = 40 in both methods.
      ''' </summary>
      Public OtherAddressState As String = "OtherAddressState"
      ''' <summary>
      ''' Field number 41, the last OtherAddress member.
      ''' </summary>
      Public OtherAddressStreet As String = "OtherAddressStreet"
      ''' <summary>
      ''' Field number 42, reached through Case 42.
      ''' </summary>
      Public PagerNumber As String = "PagerNumber"
      ''' <summary>
      ''' Field number 43. Right after Init, the getter returns "RadioTelephoneNumber" for it.
      ''' </summary>
      Public RadioTelephoneNumber As String = "RadioTelephoneNumber"
      ''' <summary>
      ''' Field number 44, reached with I = 44.
      ''' </summary>
      Public Spouse As String = "Spouse"
      ''' <summary>
      ''' Field number 45, reached through Case 45.
      ''' </summary>
      Public Suffix As String = "Suffix"
      ''' <summary>
      ''' Field number 46, written through Case 46 of the setter.
      ''' </summary>
      Public Title As String = "Title"
      ''' <summary>
      ''' Field number 47, the last named field before Count at 48.
      ''' </summary>
      Public WebPage As String = "WebPage"
      ''' <summary>
      ''' This member is field number 48, the highest number the getter and setter handle.
      ''' </summary>
      Public Count As String = "Count"

   End Class

   ''' <summary>
   ''' Holds user labels and is used for both the long and the short user set. Every member starts
   ''' as "". The getter returns that "" as it is and does not fall back to the default label.
   ''' </summary>
   Public Class ContactFieldNamesUser
      ''' <summary>
      ''' This member is field number 0 in the getter and setter, as in the other two classes.
      ''' </summary>
      Public Index As String = ""
      ''' <summary>
      ''' Field number 1. It stays "" after Init, so LocalisedOrUserFieldName(1, EN_LANG_LONG_USER)
      ''' returns "" rather than "Anniversary" until a label is loaded or set.
      ''' </summary>
      Public Anniversary As String = ""
      ''' <summary>
      ''' Field number 2. The same member holds the long user label in one instance and the short
      ''' user label in the other.
      ''' </summary>
      Public AssistantName As String = ""
      ''' <summary>
      ''' Field number 3, reached with EN_LANG_LONG_USER (value 2) or EN_LANG_SHORT_USER (value 3).
      ''' </summary>
      Public AssistantTelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 4. An empty value here is returned as "" and is not replaced by the default
      ''' label.
      ''' </summary>
      Public Birthday As String = ""
      ''' <summary>
      ''' Field number 5, reached through Case 5.
      ''' </summary>
      Public Body As String = ""
      ''' <summary>
      ''' Field number 6. The user value is written by Set_LocalisedOrUserFieldName(6,
      ''' EN_LANG_LONG_USER or EN_LANG_SHORT_USER, value).
      ''' </summary>
      Public Business2TelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 7, the first BusinessAddress user label.
      ''' </summary>
      Public BusinessAddressCity As String = ""
      ''' <summary>
      ''' Field number 8, reached through Case 8.
      ''' </summary>
      Public BusinessAddressCountry As String = ""
      ''' <summary>
      ''' Field number 9. It stays "" until the user settings are loaded or the setter writes it.
      ''' </summary>
      Public BusinessAddressPostalCode As String = ""
      ''' <summary>
      ''' Field number 10, reached with I = 10.
      ''' </summary>
      Public BusinessAddressState As String = ""
      ''' <summary>
      ''' Field number 11, the last BusinessAddress user label.
      ''' </summary>
      Public BusinessAddressStreet As String = ""
      ''' <summary>
      ''' Field number 12, reached through Case 12 for both user sets.
      ''' </summary>
      Public BusinessFaxNumber As String = ""
      ''' <summary>
      ''' Field number 13. A write to the long user set leaves this member in the short user
      ''' instance unchanged.
      ''' </summary>
      Public BusinessTelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 14, reached with I = 14.
      ''' </summary>
      Public CarTelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 15. Right after Init, the getter returns "" for both user types at this
      ''' number.
      ''' </summary>
      Public Categories As String = ""
      ''' <summary>
      ''' Field number 16, reached through Case 16.
      ''' </summary>
      Public Children As String = ""
      ''' <summary>
      ''' Field number 17, reached with I = 17.
      ''' </summary>
      Public CompanyName As String = ""
      ''' <summary>
      ''' Field number 18, reached through Case 18.
      ''' </summary>
      Public Department As String = ""
      ''' <summary>
      ''' Field number 19, the first e-mail user label.
      ''' </summary>
      Public Email1Address As String = ""
      ''' <summary>
      ''' Field number 20, reached with I = 20.
      ''' </summary>
      Public Email2Address As String = ""
      ''' <summary>
      ''' Field number 21, the last e-mail user label.
      ''' </summary>
      Public Email3Address As String = ""
      ''' <summary>
      ''' Field number 22. Example: after Set_LocalisedOrUserFieldName(22, EN_LANG_SHORT_USER, "x"),
      ''' the getter returns "x" for the short user set but still "" for the long one.
      ''' </summary>
      Public FileAs As String = ""
      ''' <summary>
      ''' Field number 23, reached through Case 23.
      ''' </summary>
      Public FirstName As String = ""
      ''' <summary>
      ''' Field number 24, the first Home user label.
      ''' </summary>
      Public Home2TelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 25, reached with I = 25.
      ''' </summary>
      Public HomeAddressCity As String = ""
      ''' <summary>
      ''' Field number 26, reached through Case 26.
      ''' </summary>
      Public HomeAddressCountry As String = ""
      ''' <summary>
      ''' Field number 27. It stays "" until it is loaded or set.
      ''' </summary>
      Public HomeAddressPostalCode As String = ""
      ''' <summary>
      ''' Field number 28, reached with I = 28.
      ''' </summary>
      Public HomeAddressState As String = ""
      ''' <summary>
      ''' Field number 29, the last HomeAddress user label.
      ''' </summary>
      Public HomeAddressStreet As String = ""
      ''' <summary>
      ''' Field number 30, reached through Case 30.
      ''' </summary>
      Public HomeFaxNumber As String = ""
      ''' <summary>
      ''' Field number 31, the last Home user label.
      ''' </summary>
      Public HomeTelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 32, reached with I = 32.
      ''' </summary>
      Public JobTitle As String = ""
      ''' <summary>
      ''' Field number 33. It is read back as "" when no user label has been stored.
      ''' </summary>
      Public LastName As String = ""
      ''' <summary>
      ''' Field number 34, reached through Case 34.
      ''' </summary>
      Public MiddleName As String = ""
      ''' <summary>
      ''' Field number 35, reached with I = 35.
      ''' </summary>
      Public MobileTelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 36, reached through Case 36.
      ''' </summary>
      Public OfficeLocation As String = ""
      ''' <summary>
      ''' Field number 37, the first OtherAddress user label.
      ''' </summary>
      Public OtherAddressCity As String = ""
      ''' <summary>
      ''' Field number 38, reached with I = 38.
      ''' </summary>
      Public OtherAddressCountry As String = ""
      ''' <summary>
      ''' Field number 39, reached through Case 39.
      ''' </summary>
      Public OtherAddressPostalCode As String = ""
      ''' <summary>
      ''' Field number 40, reached with I = 40.
      ''' </summary>
      Public OtherAddressState As String = ""
      ''' <summary>
      ''' Field number 41, the last OtherAddress user label.
      ''' </summary>
      Public OtherAddressStreet As String = ""
      ''' <summary>
      ''' Field number 42, reached through Case 42.
      ''' </summary>
      Public PagerNumber As String = ""
      ''' <summary>
      ''' Field number 43, reached with I = 43.
      ''' </summary>
      Public RadioTelephoneNumber As String = ""
      ''' <summary>
      ''' Field number 44, reached through Case 44.
      ''' </summary>
      Public Spouse As String = ""
      ''' <summary>
      ''' Field number 45, reached with I = 45.
      ''' </summary>
      Public Suffix As String = ""
      ''' <summary>
      ''' Field number 46, reached through Case 46.
      ''' </summary>
      Public Title As String = ""
      ''' <summary>
      ''' Field number 47, the last named user label before Count.
      ''' </summary>
      Public WebPage As String = ""
      ''' <summary>
      ''' This member is field number 48 in the getter and setter.
      ''' </summary>
      Public Count As String = ""

   End Class

   ''' <summary>
   ''' Holds the default long labels. The members have the same names and starting texts as
   ''' ContactFieldNamesShort.
   ''' </summary>
   Public Class ContactLang
      ''' <summary>
      ''' This member is field number 0 in the getter and setter.
      ''' </summary>
      Public Index As String = "Index"
      ''' <summary>
      ''' Field number 1, read with EN_LANG_LONG_DEFAULT (value 0). Right after Init it returns
      ''' "Anniversary", the same text as the short default.
      ''' </summary>
      Public Anniversary As String = "Anniversary"
      ''' <summary>
      ''' Field number 2, reached through Case 2.
      ''' </summary>
      Public AssistantName As String = "AssistantName"
      ''' <summary>
      ''' Field number 3, reached with I = 3.
      ''' </summary>
      Public AssistantTelephoneNumber As String = "AssistantTelephoneNumber"
      ''' <summary>
      ''' Field number 4. Set_LocalisedOrUserFieldName(4, EN_LANG_LONG_DEFAULT, value) changes it
      ''' for every caller, because the instance is held in a Shared field.
      ''' </summary>
      Public Birthday As String = "Birthday"
      ''' <summary>
      ''' Field number 5, reached through Case 5.
      ''' </summary>
      Public Body As String = "Body"
      ''' <summary>
      ''' Field number 6, reached with I = 6.
      ''' </summary>
      Public Business2TelephoneNumber As String = "Business2TelephoneNumber"
      ''' <summary>
      ''' Field number 7, the first BusinessAddress long default.
      ''' </summary>
      Public BusinessAddressCity As String = "BusinessAddressCity"
      ''' <summary>
      ''' Field number 8, reached through Case 8.
      ''' </summary>
      Public BusinessAddressCountry As String = "BusinessAddressCountry"
      ''' <summary>
      ''' Field number 9, reached with I = 9.
      ''' </summary>
      Public BusinessAddressPostalCode As String = "BusinessAddressPostalCode"
      ''' <summary>
      ''' Field number 10, reached through Case 10.
      ''' </summary>
      Public BusinessAddressState As String = "BusinessAddressState"
      ''' <summary>
      ''' Field number 11, the last BusinessAddress long default.
      ''' </summary>
      Public BusinessAddressStreet As String = "BusinessAddressStreet"
      ''' <summary>
      ''' Field number 12, reached with I = 12.
      ''' </summary>
      Public BusinessFaxNumber As String = "BusinessFaxNumber"
      ''' <summary>
      ''' Field number 13, reached through Case 13.
      ''' </summary>
      Public BusinessTelephoneNumber As String = "BusinessTelephoneNumber"
      ''' <summary>
      ''' Field number 14, reached with I = 14.
      ''' </summary>
      Public CarTelephoneNumber As String = "CarTelephoneNumber"
      ''' <summary>
      ''' Field number 15. Right after Init, LocalisedOrUserFieldName(15, EN_LANG_LONG_DEFAULT)
      ''' returns "Categories".
      ''' </summary>
      Public Categories As String = "Categories"
      ''' <summary>
      ''' Field number 16, reached through Case 16.
      ''' </summary>
      Public Children As String = "Children"
      ''' <summary>
      ''' Field number 17, reached with I = 17.
      ''' </summary>
      Public CompanyName As String = "CompanyName"
      ''' <summary>
      ''' Field number 18, reached through Case 18.
      ''' </summary>
      Public Department As String = "Department"
      ''' <summary>
      ''' Field number 19, the first e-mail long default.
      ''' </summary>
      Public Email1Address As String = "Email1Address"
      ''' <summary>
      ''' Field number 20, reached with I = 20.
      ''' </summary>
      Public Email2Address As String = "Email2Address"
      ''' <summary>
      ''' Field number 21, the last e-mail long default.
      ''' </summary>
      Public Email3Address As String = "Email3Address"
      ''' <summary>
      ''' Field number 22, reached through Case 22.
      ''' </summary>
      Public FileAs As String = "FileAs"
      ''' <summary>
      ''' Field number 23, reached with I = 23.
      ''' </summary>
      Public FirstName As String = "FirstName"
      ''' <summary>
      ''' Field number 24, the first Home long default.
      ''' </summary>
      Public Home2TelephoneNumber As String = "Home2TelephoneNumber"
      ''' <summary>
      ''' Field number 25, reached through Case 25.
      ''' </summary>
      Public HomeAddressCity As String = "HomeAddressCity"
      ''' <summary>
      ''' Field number 26, reached with I = 26.
      ''' </summary>
      Public HomeAddressCountry As String = "HomeAddressCountry"
      ''' <summary>
      ''' Field number 27, reached through Case 27.
      ''' </summary>
      Public HomeAddressPostalCode As String = "HomeAddressPostalCode"
      ''' <summary>
      ''' Field number 28, reached with I = 28.
      ''' </summary>
      Public HomeAddressState As String = "HomeAddressState"
      ''' <summary>
      ''' Field number 29, the last HomeAddress long default.
      ''' </summary>
      Public HomeAddressStreet As String = "HomeAddressStreet"
      ''' <summary>
      ''' Field number 30, reached through Case 30.
      ''' </summary>
      Public HomeFaxNumber As String = "HomeFaxNumber"
      ''' <summary>
      ''' Field number 31, the last Home long default.
      ''' </summary>
      Public HomeTelephoneNumber As String = "HomeTelephoneNumber"
      ''' <summary>
      ''' Field number 32, reached with I = 32.
      ''' </summary>
      Public JobTitle As String = "JobTitle"
      ''' <summary>
      ''' Field number 33, reached through Case 33.
      ''' </summary>
      Public LastName As String = "LastName"
      ''' <summary>
      ''' Field number 34, reached with I = 34.
      ''' </summary>
      Public MiddleName As String = "MiddleName"
      ''' <summary>
      ''' Field number 35, reached through Case 35.
      ''' </summary>
      Public MobileTelephoneNumber As String = "MobileTelephoneNumber"
      ''' <summary>
      ''' Field number 36, reached with I = 36.
      ''' </summary>
      Public OfficeLocation As String = "OfficeLocation"
      ''' <summary>
      ''' Field number 37, the first OtherAddress long default.
      ''' </summary>
      Public OtherAddressCity As String = "OtherAddressCity"
      ''' <summary>
      ''' Field number 38, reached through Case 38.
      ''' </summary>
      Public OtherAddressCountry As String = "OtherAddressCountry"
      ''' <summary>
      ''' Field number 39, reached with I = 39.
      ''' </summary>
      Public OtherAddressPostalCode As String = "OtherAddressPostalCode"
      ''' <summary>
      ''' Field number 40, reached through Case 40.
      ''' </summary>
      Public OtherAddressState As String = "OtherAddressState"
      ''' <summary>
      ''' Field number 41, the last OtherAddress long default.
      ''' </summary>
      Public OtherAddressStreet As String = "OtherAddressStreet"
      ''' <summary>
      ''' Field number 42, reached with I = 42.
      ''' </summary>
      Public PagerNumber As String = "PagerNumber"
      ''' <summary>
      ''' Field number 43, reached through Case 43.
      ''' </summary>
      Public RadioTelephoneNumber As String = "RadioTelephoneNumber"
      ''' <summary>
      ''' Field number 44, reached with I = 44.
      ''' </summary>
      Public Spouse As String = "Spouse"
      ''' <summary>
      ''' Field number 45, reached through Case 45.
      ''' </summary>
      Public Suffix As String = "Suffix"
      ''' <summary>
      ''' Field number 46, reached with I = 46.
      ''' </summary>
      Public Title As String = "Title"
      ''' <summary>
      ''' Field number 47, the last named long default before Count.
      ''' </summary>
      Public WebPage As String = "WebPage"
      ''' <summary>
      ''' This member is field number 48 in the getter and setter.
      ''' </summary>
      Public Count As String = "Count"

   End Class

   ''' <summary>
   ''' Creates the four label sets. Before this runs, the getter returns "" for every field, the
   ''' setter drops every value, and the load and save methods pass Nothing on. Calling Init again
   ''' replaces all four sets with fresh instances. That throws away localized and user labels until
   ''' Localize_ContactLang runs again.
   ''' </summary>
   Public Shared Sub Init()
      ' Gives the long defaults their member names as text until localization overwrites them.
      objclsContactFieldnameLang = New ContactLang
      ' Builds the short defaults as their own instance, separate from the long set created just
      ' above. A write to one default set therefore never shows up in the other, even though both
      ' start with identical texts.
      objclsContactFieldNameShort = New ContactFieldNamesShort
      ' Starts both user sets out empty, so every user label reads "" until it is loaded.
      objclsContactFieldnameLangUserSetting = New ContactFieldNamesUser
      ' Creates a second, separate ContactFieldNamesUser instance for the short user labels.
      ' Without its own New, both user fields would point at one object, and a short user label
      ' would overwrite the long one.
      objclsContactFieldNameShortUserSetting = New ContactFieldNamesUser
   End Sub

   ''' <summary>
   ''' Fills the default sets from the language file and then the user sets from the user settings.
   ''' It needs Init to have run first, or all four arguments passed on are Nothing. The ByRef
   ''' reader is only used here and is not reassigned.
   ''' </summary>
   Public Shared Sub Localize_ContactLang(ByRef objFormReader As Pronto.FormReader)

      ' Localizes the long defaults from the same file and with the same empty third argument as
      ' the next line. Only the target object differs.
      objFormReader.LocalizeStrings(objclsContactFieldnameLang, C_XMLCONTACTLANG, "")
      ' Localizes the short defaults. It runs after the long set, but neither call passes the
      ' other set, so their order does not link them.
      objFormReader.LocalizeStrings(objclsContactFieldNameShort, C_XMLCONTACTLANG, "")

        ' Loads the user labels after the defaults. This call receives only the two user sets.
        clsXMLContactUser.Load_ContactUserFieldNames(objclsContactFieldnameLangUserSetting, objclsContactFieldNameShortUserSetting)

   End Sub

    ''' <summary>
    ''' Writes back only the two user sets. Default labels changed through
    ''' Set_LocalisedOrUserFieldName are not saved here. They last only until the next Init or
    ''' Localize_ContactLang.
    ''' </summary>
    Public Shared Sub Save_UserFieldNames()
        ' Passes the user sets in the same order as the load on the Localize_ContactLang path:
        ' long first, then short.
        clsXMLContactUser.Write_ContactUserFieldNames(objclsContactFieldnameLangUserSetting, objclsContactFieldNameShortUserSetting)
    End Sub

    Public Shared Function LocalisedOrUserFieldName(ByVal I As Integer, ByVal enType As enLangStringType) As String

        ' Catches every exception, so this function never throws to its caller.
        Try

            ' The numbering here must match Set_LocalisedOrUserFieldName case for case, from 0
            ' (Index) to 48 (Count). Adding a field means adding a member to all three label
            ' classes and a new number in both methods.
            Select Case I
                ' Field 0 reads the Index member of the chosen set.
                Case 0
                    ' Each inner Select returns straight away. An enType outside the four members
                    ' falls out of it to the final Return "".
                    Select Case enType
                        ' Reads the long default set. Before Init this field is Nothing, so the
                        ' member access throws and the Catch turns the result into "".
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Index
                        ' Reads the short default set, which is a separate instance from the long
                        ' one, so the two can differ once either one is written.
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Index
                        ' Reads the long user set. Right after Init this returns "" for Index, not
                        ' the default text.
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Index
                        ' Reads the short user set, which is the second argument passed to both
                        ' Load_ContactUserFieldNames and Write_ContactUserFieldNames.
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Index
                    End Select
                ' Field 1 reads Anniversary, and the numbers then follow the member order of the
                ' classes.
                Case 1
                    ' The same four-way choice as for field 0. Only the member name changes from
                    ' one outer Case to the next.
                    Select Case enType
                        ' With enType EN_LANG_LONG_DEFAULT right after Init, this returns
                        ' "Anniversary".
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Anniversary
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Anniversary
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Anniversary
                        ' With EN_LANG_SHORT_USER right after Init, this returns "" because
                        ' ContactFieldNamesUser starts every member empty.
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Anniversary
                    End Select
                ' Field 2. Example: LocalisedOrUserFieldName(2, EN_LANG_SHORT_DEFAULT) right after
                ' Init returns "AssistantName".
                Case 2
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.AssistantName
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.AssistantName
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.AssistantName
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.AssistantName
                    End Select
                ' Field 3. This number must match Case 3 in the setter, or a value written there
                ' would be read back from a different member.
                Case 3
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.AssistantTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.AssistantTelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.AssistantTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.AssistantTelephoneNumber
                    End Select
                ' Field 4. A user value read here comes back exactly as stored, including "" or
                ' Nothing.
                Case 4
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Birthday
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Birthday
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Birthday
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Birthday
                    End Select
                ' Field 5, the sixth outer Case, because the numbering starts at 0.
                Case 5
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Body
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Body
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Body
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Body
                    End Select
                ' Field 6. With an enType outside 0 to 3, this inner Select matches nothing and
                ' the function reaches the final Return "".
                Case 6
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Business2TelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Business2TelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Business2TelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Business2TelephoneNumber
                    End Select
                ' Field 7, the first BusinessAddress member in the getter.
                Case 7
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessAddressCity
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessAddressCity
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessAddressCity
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessAddressCity
                    End Select
                ' Field 8. Before Init, all four inner branches throw on the Nothing set, and the
                ' function returns "".
                Case 8
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessAddressCountry
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessAddressCountry
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessAddressCountry
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessAddressCountry
                    End Select
                ' Field 9. Example: LocalisedOrUserFieldName(9, EN_LANG_LONG_USER) right after
                ' Init returns "".
                Case 9
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessAddressPostalCode
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessAddressPostalCode
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessAddressPostalCode
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessAddressPostalCode
                    End Select
                ' Field 10.
                Case 10
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessAddressState
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessAddressState
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessAddressState
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessAddressState
                    End Select
                ' Field 11, the last BusinessAddress member.
                Case 11
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessAddressStreet
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessAddressStreet
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessAddressStreet
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessAddressStreet
                    End Select
                ' Field 12. Like every other Case here, it reads and does not write.
                Case 12
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessFaxNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessFaxNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessFaxNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessFaxNumber
                    End Select
                ' Field 13.
                Case 13
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.BusinessTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.BusinessTelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.BusinessTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.BusinessTelephoneNumber
                    End Select
                ' Field 14.
                Case 14
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.CarTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.CarTelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.CarTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.CarTelephoneNumber
                    End Select
                ' Field 15. Example: LocalisedOrUserFieldName(15, EN_LANG_LONG_DEFAULT) right
                ' after Init returns "Categories".
                Case 15
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Categories
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Categories
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Categories
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Categories
                    End Select
                ' Field 16.
                Case 16
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Children
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Children
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Children
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Children
                    End Select
                ' Field 17.
                Case 17
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.CompanyName
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.CompanyName
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.CompanyName
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.CompanyName
                    End Select
                ' Field 18.
                Case 18
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Department
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Department
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Department
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Department
                    End Select
                ' Field 19, the first of the e-mail members.
                Case 19
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Email1Address
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Email1Address
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Email1Address
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Email1Address
                    End Select
                ' Field 20.
                Case 20
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Email2Address
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Email2Address
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Email2Address
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Email2Address
                    End Select
                ' Field 21, the last e-mail member.
                Case 21
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Email3Address
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Email3Address
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Email3Address
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Email3Address
                    End Select
                ' Field 22.
                Case 22
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.FileAs
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.FileAs
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.FileAs
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.FileAs
                    End Select
                ' Field 23. Example: after Set_LocalisedOrUserFieldName(23, EN_LANG_LONG_USER,
                ' "Given"), this Case returns "Given" for EN_LANG_LONG_USER and "" for
                ' EN_LANG_SHORT_USER.
                Case 23
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.FirstName
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.FirstName
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.FirstName
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.FirstName
                    End Select
                ' Field 24, the first Home member.
                Case 24
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Home2TelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Home2TelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Home2TelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Home2TelephoneNumber
                    End Select
                ' Field 25.
                Case 25
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeAddressCity
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeAddressCity
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeAddressCity
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeAddressCity
                    End Select
                ' Field 26.
                Case 26
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeAddressCountry
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeAddressCountry
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeAddressCountry
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeAddressCountry
                    End Select
                ' Field 27.
                Case 27
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeAddressPostalCode
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeAddressPostalCode
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeAddressPostalCode
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeAddressPostalCode
                    End Select
                ' Field 28.
                Case 28
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeAddressState
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeAddressState
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeAddressState
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeAddressState
                    End Select
                ' Field 29, the last HomeAddress member.
                Case 29
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeAddressStreet
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeAddressStreet
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeAddressStreet
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeAddressStreet
                    End Select
                ' Field 30.
                Case 30
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeFaxNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeFaxNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeFaxNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeFaxNumber
                    End Select
                ' Field 31, the last Home member.
                Case 31
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.HomeTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.HomeTelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.HomeTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.HomeTelephoneNumber
                    End Select
                ' Field 32.
                Case 32
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.JobTitle
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.JobTitle
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.JobTitle
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.JobTitle
                    End Select
                ' Field 33.
                Case 33
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.LastName
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.LastName
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.LastName
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.LastName
                    End Select
                ' Field 34.
                Case 34
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.MiddleName
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.MiddleName
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.MiddleName
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.MiddleName
                    End Select
                ' Field 35.
                Case 35
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.MobileTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.MobileTelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.MobileTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.MobileTelephoneNumber
                    End Select
                ' Field 36.
                Case 36
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.OfficeLocation
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.OfficeLocation
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.OfficeLocation
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.OfficeLocation
                    End Select
                ' Field 37, the first OtherAddress member.
                Case 37
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.OtherAddressCity
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.OtherAddressCity
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.OtherAddressCity
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.OtherAddressCity
                    End Select
                ' Field 38.
                Case 38
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.OtherAddressCountry
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.OtherAddressCountry
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.OtherAddressCountry
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.OtherAddressCountry
                    End Select
                ' Field 39.
                Case 39
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.OtherAddressPostalCode
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.OtherAddressPostalCode
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.OtherAddressPostalCode
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.OtherAddressPostalCode
                    End Select
                ' Field 40.
                Case 40
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.OtherAddressState
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.OtherAddressState
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.OtherAddressState
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.OtherAddressState
                    End Select
                ' Field 41, the last OtherAddress member.
                Case 41
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.OtherAddressStreet
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.OtherAddressStreet
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.OtherAddressStreet
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.OtherAddressStreet
                    End Select
                ' Field 42.
                Case 42
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.PagerNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.PagerNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.PagerNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.PagerNumber
                    End Select
                ' Field 43.
                Case 43
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.RadioTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.RadioTelephoneNumber
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.RadioTelephoneNumber
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.RadioTelephoneNumber
                    End Select
                ' Field 44.
                Case 44
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Spouse
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Spouse
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Spouse
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Spouse
                    End Select
                ' Field 45.
                Case 45
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Suffix
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Suffix
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Suffix
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Suffix
                    End Select
                ' Field 46.
                Case 46
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Title
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Title
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Title
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Title
                    End Select
                ' Field 47, the last named member before Count.
                Case 47
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.WebPage
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.WebPage
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.WebPage
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.WebPage
                    End Select
                ' Field 48 reads Count. It is the last field handled, and 49 or more falls through
                ' to "".
                Case 48
                    ' The same four-way choice for the final field, Count.
                    Select Case enType
                        Case enLangStringType.EN_LANG_LONG_DEFAULT : Return objclsContactFieldnameLang.Count
                        Case enLangStringType.EN_LANG_SHORT_DEFAULT : Return objclsContactFieldNameShort.Count
                        Case enLangStringType.EN_LANG_LONG_USER : Return objclsContactFieldnameLangUserSetting.Count
                        Case enLangStringType.EN_LANG_SHORT_USER : Return objclsContactFieldNameShortUserSetting.Count
                    End Select
            End Select

            Return ""

        Catch ex As Exception
            ' Any exception, mainly the sets still being Nothing before Init, gives the same "" as
            ' an empty label. Callers cannot tell the two cases apart.
            Return ""
        End Try


    End Function

   Public Shared Sub Set_LocalisedOrUserFieldName(ByVal I As Integer, ByVal enType As enLangStringType, ByVal value As String)

      ' Catches every exception and does not report it. Before Init, the assignment fails and the
      ' value is silently lost.
      Try

         ' The outer choice by field number. A negative number or one above 48 matches no Case, so
         ' nothing is written and no exception is raised.
         Select Case I
            ' Field 0 writes the Index member of the chosen set.
            Case 0
               ' The inner choice of set. An enType such as CType(4, enLangStringType) matches no
               ' Case, and the call changes nothing.
               Select Case enType
                  ' Writes into the long default set. The field is Shared, so every later getter
                  ' call with EN_LANG_LONG_DEFAULT sees the new text.
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Index = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Index = value
                  ' Writes into the long user set, which is the first argument that
                  ' Save_UserFieldNames passes to Write_ContactUserFieldNames.
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Index = value
                  ' Writes into the short user set only. The long user set, a separate instance,
                  ' keeps its own value.
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Index = value
               End Select
            ' Field 1. It must match Case 1 in the getter so that a value written here is read
            ' back from the same member.
            Case 1
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Anniversary = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Anniversary = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Anniversary = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Anniversary = value
               End Select
            ' Field 2.
            Case 2
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.AssistantName = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.AssistantName = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.AssistantName = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.AssistantName = value
               End Select
            ' Field 3.
            Case 3
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.AssistantTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.AssistantTelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.AssistantTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.AssistantTelephoneNumber = value
               End Select
            ' Field 4.
            Case 4
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Birthday = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Birthday = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Birthday = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Birthday = value
               End Select
            ' Field 5.
            Case 5
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Body = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Body = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Body = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Body = value
               End Select
            ' Field 6.
            Case 6
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Business2TelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Business2TelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Business2TelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Business2TelephoneNumber = value
               End Select
            ' Field 7, the first BusinessAddress member in the setter.
            Case 7
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessAddressCity = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessAddressCity = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessAddressCity = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessAddressCity = value
               End Select
            ' Field 8.
            Case 8
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessAddressCountry = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessAddressCountry = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessAddressCountry = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessAddressCountry = value
               End Select
            ' Field 9.
            Case 9
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessAddressPostalCode = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessAddressPostalCode = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessAddressPostalCode = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessAddressPostalCode = value
               End Select
            ' Field 10.
            Case 10
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessAddressState = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessAddressState = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessAddressState = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessAddressState = value
               End Select
            ' Field 11, the last BusinessAddress member.
            Case 11
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessAddressStreet = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessAddressStreet = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessAddressStreet = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessAddressStreet = value
               End Select
            ' Field 12.
            Case 12
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessFaxNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessFaxNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessFaxNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessFaxNumber = value
               End Select
            ' Field 13.
            Case 13
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.BusinessTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.BusinessTelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.BusinessTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.BusinessTelephoneNumber = value
               End Select
            ' Field 14.
            Case 14
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.CarTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.CarTelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.CarTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.CarTelephoneNumber = value
               End Select
            ' Field 15.
            Case 15
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Categories = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Categories = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Categories = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Categories = value
               End Select
            ' Field 16.
            Case 16
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Children = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Children = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Children = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Children = value
               End Select
            ' Field 17.
            Case 17
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.CompanyName = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.CompanyName = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.CompanyName = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.CompanyName = value
               End Select
            ' Field 18.
            Case 18
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Department = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Department = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Department = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Department = value
               End Select
            ' Field 19, the first e-mail member.
            Case 19
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Email1Address = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Email1Address = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Email1Address = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Email1Address = value
               End Select
            ' Field 20.
            Case 20
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Email2Address = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Email2Address = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Email2Address = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Email2Address = value
               End Select
            ' Field 21, the last e-mail member.
            Case 21
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Email3Address = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Email3Address = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Email3Address = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Email3Address = value
               End Select
            ' Field 22.
            Case 22
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.FileAs = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.FileAs = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.FileAs = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.FileAs = value
               End Select
            ' Field 23.
            Case 23
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.FirstName = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.FirstName = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.FirstName = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.FirstName = value
               End Select
            ' Field 24, the first Home member.
            Case 24
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Home2TelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Home2TelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Home2TelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Home2TelephoneNumber = value
               End Select
            ' Field 25.
            Case 25
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeAddressCity = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeAddressCity = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeAddressCity = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeAddressCity = value
               End Select
            ' Field 26.
            Case 26
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeAddressCountry = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeAddressCountry = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeAddressCountry = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeAddressCountry = value
               End Select
            ' Field 27.
            Case 27
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeAddressPostalCode = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeAddressPostalCode = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeAddressPostalCode = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeAddressPostalCode = value
               End Select
            ' Field 28.
            Case 28
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeAddressState = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeAddressState = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeAddressState = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeAddressState = value
               End Select
            ' Field 29, the last HomeAddress member.
            Case 29
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeAddressStreet = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeAddressStreet = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeAddressStreet = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeAddressStreet = value
               End Select
            ' Field 30.
            Case 30
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeFaxNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeFaxNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeFaxNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeFaxNumber = value
               End Select
            ' Field 31, the last Home member.
            Case 31
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.HomeTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.HomeTelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.HomeTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.HomeTelephoneNumber = value
               End Select
            ' Field 32.
            Case 32
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.JobTitle = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.JobTitle = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.JobTitle = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.JobTitle = value
               End Select
            ' Field 33.
            Case 33
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.LastName = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.LastName = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.LastName = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.LastName = value
               End Select
            ' Field 34.
            Case 34
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.MiddleName = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.MiddleName = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.MiddleName = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.MiddleName = value
               End Select
            ' Field 35.
            Case 35
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.MobileTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.MobileTelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.MobileTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.MobileTelephoneNumber = value
               End Select
            ' Field 36.
            Case 36
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.OfficeLocation = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.OfficeLocation = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.OfficeLocation = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.OfficeLocation = value
               End Select
            ' Field 37, the first OtherAddress member.
            Case 37
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.OtherAddressCity = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.OtherAddressCity = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.OtherAddressCity = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.OtherAddressCity = value
               End Select
            ' Field 38.
            Case 38
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.OtherAddressCountry = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.OtherAddressCountry = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.OtherAddressCountry = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.OtherAddressCountry = value
               End Select
            ' Field 39.
            Case 39
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.OtherAddressPostalCode = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.OtherAddressPostalCode = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.OtherAddressPostalCode = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.OtherAddressPostalCode = value
               End Select
            ' Field 40.
            Case 40
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.OtherAddressState = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.OtherAddressState = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.OtherAddressState = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.OtherAddressState = value
               End Select
            ' Field 41, the last OtherAddress member.
            Case 41
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.OtherAddressStreet = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.OtherAddressStreet = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.OtherAddressStreet = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.OtherAddressStreet = value
               End Select
            ' Field 42.
            Case 42
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.PagerNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.PagerNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.PagerNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.PagerNumber = value
               End Select
            ' Field 43.
            Case 43
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.RadioTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.RadioTelephoneNumber = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.RadioTelephoneNumber = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.RadioTelephoneNumber = value
               End Select
            ' Field 44.
            Case 44
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Spouse = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Spouse = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Spouse = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Spouse = value
               End Select
            ' Field 45.
            Case 45
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Suffix = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Suffix = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Suffix = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Suffix = value
               End Select
            ' Field 46.
            Case 46
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Title = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Title = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Title = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Title = value
               End Select
            ' Field 47, the last named member before Count.
            Case 47
               Select Case enType
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.WebPage = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.WebPage = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.WebPage = value
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.WebPage = value
               End Select
            ' Field 48 writes Count. It is the last field handled, and higher numbers change
            ' nothing.
            Case 48
               ' The final four-way write, for Count. Before Init each branch throws on a Nothing
               ' set, and the empty Catch drops the value.
               Select Case enType
                  ' Changes only the long default Count. The short default Count keeps "Count"
                  ' unless it is written separately.
                  Case enLangStringType.EN_LANG_LONG_DEFAULT : objclsContactFieldnameLang.Count = value
                  Case enLangStringType.EN_LANG_SHORT_DEFAULT : objclsContactFieldNameShort.Count = value
                  Case enLangStringType.EN_LANG_LONG_USER : objclsContactFieldnameLangUserSetting.Count = value
                  ' Writes the short user Count, the last member that the setter can reach.
                  Case enLangStringType.EN_LANG_SHORT_USER : objclsContactFieldNameShortUserSetting.Count = value
               End Select
         End Select

      Catch ex As Exception
      End Try


   End Sub


End Class
