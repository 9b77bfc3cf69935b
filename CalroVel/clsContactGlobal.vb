''' <summary>
''' Holds the string constants that contact code shares: the name of the XML language file, an
''' empty-string value, and the section keys for the mask, edit, list, speech, filter, sort and
''' sort-function settings kept in the settings file.
''' </summary>
Class clsContactGlobal

    '***************************************************
    ' Nom du fichier XML
    Public Const C_XMLCONTACTLANG As String = "CONTACT.XML"
    Public Const C_EMPTY As String = ""

    ' Constante de sauvegarde dans le fichier de setting
    Public Const C_XMLCONTACTSETTING_SECTION_MASKTYP As String = "MASKTYP"
    Public Const C_XMLCONTACTSETTING_SECTION_EDITTYP As String = "EDITTYP"
    Public Const C_XMLCONTACTSETTING_SECTION_LISTTYP As String = "LISTTYP"
    Public Const C_XMLCONTACTSETTING_SECTION_SPEECHTYP As String = "SPEECHTYP"
    Public Const C_XMLCONTACTSETTING_SECTION_FILTERTYP As String = "FILTERTYP"
    Public Const C_XMLCONTACTSETTING_SECTION_SORTTYP As String = "SORTTYP"
    Public Const C_XMLCONTACTSETTING_SECTION_SORTFUNCTIONTYP As String = "SORTFUNCTIONTYP"

End Class
