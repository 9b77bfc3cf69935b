' Gives each contact field index from 0 to 48 a fixed code name and a type label, maps code names
' back to indices, and supplies long and short display names through
' clsXMLContactLang.LocalisedOrUserFieldName. Display names are cached in two module arrays, where
' Nothing marks an entry not yet read. Reset_LocalisedFieldName sets every entry back to Nothing,
' so the next getter call reads the name again. The short getter resolves the marker "DITO" to the
' long name. FieldCode, FieldType and FieldNum must list the same index for each field, or a name
' will not map back to its own index.
Option Strict Off
Option Explicit On

Imports Pronto

Module modGlobals

    '***********************************************************************************
    ' Identifiant applicatif
    Public Const cAppConst As String = "CONTACT"

    ' Bornes des champs
    Public Const FieldMinIndex As Integer = 0
    ''' <summary>
    ''' The highest field index, used by FieldNum for "Count" and by the cache reset loop;
    ''' FieldCount is one more because indices start at 0.
    ''' </summary>
    Public Const FieldMaxIndex As Integer = 48
    Public Const FieldCount As Integer = 49

    '***********************************************************************************

    Public Function FieldCode(ByVal I As Integer) As String

        ' Any index outside 0 to 48, such as -1 or 49, returns an empty string rather than raising
        ' an error.
        Select Case I
            ' Indices 0 ("Index") and 48 ("Count") are the two entries that are not contact
            ' fields; FieldType labels both "Integer".
            Case 0 : FieldCode = "Index"
            Case 1 : FieldCode = "Anniversary"
            Case 2 : FieldCode = "AssistantName"
            Case 3 : FieldCode = "AssistantTelephoneNumber"
            Case 4 : FieldCode = "Birthday"
            Case 5 : FieldCode = "Body"
            Case 6 : FieldCode = "Business2TelephoneNumber"
            Case 7 : FieldCode = "BusinessAddressCity"
            Case 8 : FieldCode = "BusinessAddressCountry"
            Case 9 : FieldCode = "BusinessAddressPostalCode"
            Case 10 : FieldCode = "BusinessAddressState"
            Case 11 : FieldCode = "BusinessAddressStreet"
            Case 12 : FieldCode = "BusinessFaxNumber"
            Case 13 : FieldCode = "BusinessTelephoneNumber"
            Case 14 : FieldCode = "CarTelephoneNumber"
            Case 15 : FieldCode = "Categories"
            Case 16 : FieldCode = "Children"
            Case 17 : FieldCode = "CompanyName"
            Case 18 : FieldCode = "Department"
            Case 19 : FieldCode = "Email1Address"
            Case 20 : FieldCode = "Email2Address"
            Case 21 : FieldCode = "Email3Address"
            Case 22 : FieldCode = "FileAs"
            Case 23 : FieldCode = "FirstName"
            Case 24 : FieldCode = "Home2TelephoneNumber"
            Case 25 : FieldCode = "HomeAddressCity"
            Case 26 : FieldCode = "HomeAddressCountry"
            Case 27 : FieldCode = "HomeAddressPostalCode"
            Case 28 : FieldCode = "HomeAddressState"
            Case 29 : FieldCode = "HomeAddressStreet"
            Case 30 : FieldCode = "HomeFaxNumber"
            Case 31 : FieldCode = "HomeTelephoneNumber"
            Case 32 : FieldCode = "JobTitle"
            Case 33 : FieldCode = "LastName"
            Case 34 : FieldCode = "MiddleName"
            Case 35 : FieldCode = "MobileTelephoneNumber"
            Case 36 : FieldCode = "OfficeLocation"
            Case 37 : FieldCode = "OtherAddressCity"
            Case 38 : FieldCode = "OtherAddressCountry"
            Case 39 : FieldCode = "OtherAddressPostalCode"
            Case 40 : FieldCode = "OtherAddressState"
            Case 41 : FieldCode = "OtherAddressStreet"
            Case 42 : FieldCode = "PagerNumber"
            Case 43 : FieldCode = "RadioTelephoneNumber"
            Case 44 : FieldCode = "Spouse"
            Case 45 : FieldCode = "Suffix"
            Case 46 : FieldCode = "Title"
            Case 47 : FieldCode = "WebPage"
            Case 48 : FieldCode = "Count"
            Case Else : FieldCode = ""
        End Select

    End Function

    ' OL2002... Maintien de la méthode de champs pour rétro compatibilité
    Public Function FieldType(ByVal I As Integer) As String

        ' Only 0 and 48 are "Integer" and only 1 and 4 are "Date"; every other index, including
        ' out-of-range ones, falls through to "String", so an unknown index is treated as text.
        Select Case I
            Case 0 : FieldType = "Integer"
            Case 1 : FieldType = "Date"
            Case 2 : FieldType = "String"
            Case 3 : FieldType = "String"
            Case 4 : FieldType = "Date"
            Case 5 : FieldType = "String"
            Case 6 : FieldType = "String"
            Case 7 : FieldType = "String"
            Case 8 : FieldType = "String"
            Case 9 : FieldType = "String"
            Case 10 : FieldType = "String"
            Case 11 : FieldType = "String"
            Case 12 : FieldType = "String"
            Case 13 : FieldType = "String"
            Case 14 : FieldType = "String"
            Case 15 : FieldType = "String"
            Case 16 : FieldType = "String"
            Case 17 : FieldType = "String"
            Case 18 : FieldType = "String"
            Case 19 : FieldType = "String"
            Case 20 : FieldType = "String"
            Case 21 : FieldType = "String"
            Case 22 : FieldType = "String"
            Case 23 : FieldType = "String"
            Case 24 : FieldType = "String"
            Case 25 : FieldType = "String"
            Case 26 : FieldType = "String"
            Case 27 : FieldType = "String"
            Case 28 : FieldType = "String"
            Case 29 : FieldType = "String"
            Case 30 : FieldType = "String"
            Case 31 : FieldType = "String"
            Case 32 : FieldType = "String"
            Case 33 : FieldType = "String"
            Case 34 : FieldType = "String"
            Case 35 : FieldType = "String"
            Case 36 : FieldType = "String"
            Case 37 : FieldType = "String"
            Case 38 : FieldType = "String"
            Case 39 : FieldType = "String"
            Case 40 : FieldType = "String"
            Case 41 : FieldType = "String"
            Case 42 : FieldType = "String"
            Case 43 : FieldType = "String"
            Case 44 : FieldType = "String"
            Case 45 : FieldType = "String"
            Case 46 : FieldType = "String"
            Case 47 : FieldType = "String"
            Case 48 : FieldType = "Integer"
            Case Else : FieldType = "String"
        End Select

    End Function

    ''' <summary>
    ''' Clearing to vbNullString restores the Nothing marker that both getters test, so localized
    ''' names are read again on their next use, for example after the language or user labels
    ''' change.
    ''' </summary>
    Public Sub Reset_LocalisedFieldName()
        Dim I As Integer

        ' Gestion d'un cache en mémoire pour éviter de lire plusieurs fois la même valeur.

        Try
            ' Clears indices 0 to FieldMaxIndex (48); any failure inside the loop is swallowed,
            ' which can leave the entries after the failing index uncleared.
            For I = 0 To modGlobals.FieldMaxIndex
                aLocalisedFieldNameLong(I) = vbNullString
                aLocalisedFieldNameShort(I) = vbNullString
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads the user-defined long name first and falls back to the default long name only when the
    ''' user value is Nothing or empty.
    ''' </summary>
    Public Function Get_LocalisedFieldNameLong(ByVal I As Integer) As String
        ' Gestion d'un cache en mémoire pour éviter de lire plusieurs fois la même valeur.

        Try
            ' Nothing means the name was never read, but "" means it was read and nothing was
            ' found; a missing name is therefore cached as "" and not requested again until the
            ' next reset.
            If aLocalisedFieldNameLong(I) Is Nothing Then
                aLocalisedFieldNameLong(I) = clsXMLContactLang.LocalisedOrUserFieldName(I, clsXMLContactLang.enLangStringType.EN_LANG_LONG_USER)
                If aLocalisedFieldNameLong(I) Is Nothing Then aLocalisedFieldNameLong(I) = ""
                ' Example: if the user lookup returns Nothing, it becomes "" here, so the default
                ' lookup runs; if that also returns Nothing, the cache stores "" and the function
                ' returns "".
                If aLocalisedFieldNameLong(I).Length = 0 Then
                    aLocalisedFieldNameLong(I) = clsXMLContactLang.LocalisedOrUserFieldName(I, clsXMLContactLang.enLangStringType.EN_LANG_LONG_DEFAULT)
                    If aLocalisedFieldNameLong(I) Is Nothing Then aLocalisedFieldNameLong(I) = ""
                End If
            End If
            Get_LocalisedFieldNameLong = aLocalisedFieldNameLong(I)

        Catch ex As Exception
            ' An exception, such as an index below 0 or above the array's upper bound of 49,
            ' returns "" and leaves the cache unchanged.
            Get_LocalisedFieldNameLong = ""
        End Try

    End Function

    ''' <summary>
    ''' Follows the same user-then-default order as the long getter, and also swaps the marker
    ''' "DITO" for the long name.
    ''' </summary>
    Public Function Get_LocalisedFieldNameShort(ByVal I As Integer) As String
        ' Gestion d'un cache en mémoire pour éviter de lire plusieurs fois la même valeur.

        Try
            ' The cache keeps the raw value, including "DITO"; the swap for the long name happens
            ' after caching on every call, so the result follows whatever the long cache holds at
            ' that moment.
            If aLocalisedFieldNameShort(I) Is Nothing Then
                aLocalisedFieldNameShort(I) = clsXMLContactLang.LocalisedOrUserFieldName(I, clsXMLContactLang.enLangStringType.EN_LANG_SHORT_USER)
                If aLocalisedFieldNameShort(I) Is Nothing Then aLocalisedFieldNameShort(I) = ""
                ' The default short name is read only when the user short name is missing or
                ' empty, just as in the long getter.
                If aLocalisedFieldNameShort(I).Length = 0 Then
                    aLocalisedFieldNameShort(I) = clsXMLContactLang.LocalisedOrUserFieldName(I, clsXMLContactLang.enLangStringType.EN_LANG_SHORT_DEFAULT)
                    If aLocalisedFieldNameShort(I) Is Nothing Then aLocalisedFieldNameShort(I) = ""
                End If
            End If

            ' Récupère la valeur en cache et teste la valeur de retour :
            If aLocalisedFieldNameShort(I) = "DITO" Then
                ' La valeur DITO demande d'utiliser la valeur "long"
                ' Récupère la valeur en cache et teste la valeur de retour
                Get_LocalisedFieldNameShort = Get_LocalisedFieldNameLong(I)

            Else
                ' La valeur du fichier XML correspond au label à afficher
                Get_LocalisedFieldNameShort = aLocalisedFieldNameShort(I)

            End If

        Catch ex As Exception
            ' Failures inside Get_LocalisedFieldNameLong are already turned into "" there, so this
            ' handler covers only errors in the short lookup itself, such as an out-of-range
            ' index.
            Get_LocalisedFieldNameShort = ""
        End Try

    End Function

    ''' <summary>
    ''' Skips the cache, the empty-string fallback and the "DITO" handling, and has no error
    ''' handler, so the caller gets exactly what LocalisedOrUserFieldName returns for the chosen
    ''' type, which can be Nothing, and any exception it raises. This lets a caller tell a user
    ''' label apart from a default one.
    ''' </summary>
    Public Function Get_LocalisedFieldNameRow(ByVal I As Integer, ByVal enType As clsXMLContactLang.enLangStringType) As String

        Get_LocalisedFieldNameRow = clsXMLContactLang.LocalisedOrUserFieldName(I, enType)

    End Function

    ' Récupère le numéro du champ dans F(Index) à partir de ses caractéristiques de base
    Public Function FieldNum(ByVal FieldName As String) As Integer

        ' Any name not listed, such as a misspelt one or "", returns -1, so callers must check for
        ' it before using the result as an array index.
        Select Case FieldName
            Case "Index" : FieldNum = 0
            ' "Count" maps through FieldMaxIndex rather than a literal, so it round-trips with
            ' FieldCode(48) only while FieldMaxIndex stays 48.
            Case "Count" : FieldNum = FieldMaxIndex
            Case "Anniversary" : FieldNum = 1
            Case "AssistantName" : FieldNum = 2
            Case "AssistantTelephoneNumber" : FieldNum = 3
            Case "Birthday" : FieldNum = 4
            Case "Body" : FieldNum = 5
            Case "Business2TelephoneNumber" : FieldNum = 6
            Case "BusinessAddressCity" : FieldNum = 7
            Case "BusinessAddressCountry" : FieldNum = 8
            Case "BusinessAddressPostalCode" : FieldNum = 9
            Case "BusinessAddressState" : FieldNum = 10
            Case "BusinessAddressStreet" : FieldNum = 11
            Case "BusinessFaxNumber" : FieldNum = 12
            Case "BusinessTelephoneNumber" : FieldNum = 13
            Case "CarTelephoneNumber" : FieldNum = 14
            Case "Categories" : FieldNum = 15
            Case "Children" : FieldNum = 16
            Case "CompanyName" : FieldNum = 17
            Case "Department" : FieldNum = 18
            Case "Email1Address" : FieldNum = 19
            Case "Email2Address" : FieldNum = 20
            Case "Email3Address" : FieldNum = 21
            Case "FileAs" : FieldNum = 22
            Case "FirstName" : FieldNum = 23
            Case "Home2TelephoneNumber" : FieldNum = 24
            Case "HomeAddressCity" : FieldNum = 25
            Case "HomeAddressCountry" : FieldNum = 26
            Case "HomeAddressPostalCode" : FieldNum = 27
            Case "HomeAddressState" : FieldNum = 28
            Case "HomeAddressStreet" : FieldNum = 29
            Case "HomeFaxNumber" : FieldNum = 30
            Case "HomeTelephoneNumber" : FieldNum = 31
            Case "JobTitle" : FieldNum = 32
            Case "LastName" : FieldNum = 33
            Case "MiddleName" : FieldNum = 34
            Case "MobileTelephoneNumber" : FieldNum = 35
            Case "OfficeLocation" : FieldNum = 36
            Case "OtherAddressCity" : FieldNum = 37
            Case "OtherAddressCountry" : FieldNum = 38
            Case "OtherAddressPostalCode" : FieldNum = 39
            Case "OtherAddressState" : FieldNum = 40
            Case "OtherAddressStreet" : FieldNum = 41
            Case "PagerNumber" : FieldNum = 42
            Case "RadioTelephoneNumber" : FieldNum = 43
            Case "Spouse" : FieldNum = 44
            Case "Suffix" : FieldNum = 45
            Case "Title" : FieldNum = 46
            Case "WebPage" : FieldNum = 47
            Case Else : FieldNum = -1
        End Select

    End Function

    '***********************************************************************************
    Public PoomMinDate As Date

    '***********************************************************************************
    ' Tableau de cache pour les noms de champs localisés
    Public aLocalisedFieldNameLong(FieldCount) As String
    ''' <summary>
    ''' Both arrays are declared with upper bound FieldCount, giving 50 slots (0 to 49); as module
    ''' fields they start as Nothing, so the first getter call loads a name without an earlier
    ''' reset.
    ''' </summary>
    Public aLocalisedFieldNameShort(FieldCount) As String

End Module

Public Enum SearchDirection
    SearchForward
    SearchBackwards
End Enum

Public Enum SearchResult
    SearchOK
    SearchNotFound
    SearchNoData
    SearchAtBottom
    SearchAtTop
End Enum

Public Enum SPFieldModes
    SPFieldNamesAndValues
End Enum

''' <summary>Whether the braille line of a field carries the field's short name.</summary>
Public Enum BRFieldModes
    BRFieldNamesAndValues
    BRFieldValuesOnly
End Enum
