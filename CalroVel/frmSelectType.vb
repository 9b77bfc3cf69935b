Imports Pronto
''' <summary>
''' Offers the named field strings of a section (MASKTYP, LISTTYP or EDITTYP): the standard ones
''' and those the user named. The current string can be named as a new type. For the list and
''' mask types the braille field mode is chosen too. OK raises NewTypeStr, then Done.
''' </summary>
Public Class frmSelectType
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are the default texts for the two braille mode entries; LocalizeStrings is given this
    ''' object together with CONTACT.XML.
    ''' </summary>
    Private Class frmSelectType_Strings
        Public txt_BrailleFieldMode_NamesAndValues As String = "field names and values"
        Public txt_BrailleFieldMode_ValuesOnly As String = "values only"
    End Class

    Private objfrmSelectType_Strings As frmSelectType_Strings

    Private WithEvents FormReader As Pronto.FormReader
    Private WithEvents objfrmSetTypeName As frmSetTypeName
    ''' <summary>
    ''' This is set once in New. It decides whether the braille mode box is visible, and which
    ''' section CurrentTypeStr reads and Set_NamedString writes.
    ''' </summary>
    Private m_strSection As String
    ''' <summary>
    ''' StartSelection fills this in the same order as LB_Types, so a list index picks the matching
    ''' profile in DoCommand.
    ''' </summary>
    Private m_lstTypes As List(Of clsContactSettings.clsMaskProfile)

    Public Event Done()
    Public Event NewTypeStr(ByVal S As String)

    Public Sub New(ByVal strSection As String, ByVal enBrailleFieldMode As BRFieldModes)
        MyBase.New()
        InitializeComponent()
        ' m_strSection must be set before MyNew, which reads it for the box's visibility, and
        ' MyNew must add both items before BrailleFieldMode selects one of them.
        m_strSection = strSection
        MyNew()
        BrailleFieldMode = enBrailleFieldMode
    End Sub

    Private Sub MyNew()
        Me.FormReader = New FormReader(Me, False)
        objfrmSelectType_Strings = New frmSelectType_Strings
        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
            .SetDefaultButton(Me.BT_OK)
            .SetCancelButton(Me.BT_Cancel)
            .LocalizeStrings(objfrmSelectType_Strings, "CONTACT.XML", "")
        End With
        ' In the order of BRFieldModes.
        CB_BrailleFieldMode.Items.Add(objfrmSelectType_Strings.txt_BrailleFieldMode_NamesAndValues)
        CB_BrailleFieldMode.Items.Add(objfrmSelectType_Strings.txt_BrailleFieldMode_ValuesOnly)
        CB_BrailleFieldMode.Visible = m_strSection <> clsContactGlobal.C_XMLCONTACTSETTING_SECTION_EDITTYP
    End Sub

    Public Property BrailleFieldMode As BRFieldModes
        Get
            ' No selection (-1) counts as index 0, the first mode: Math.Max(0, -1) = 0.
            Return CType(Math.Max(0, CB_BrailleFieldMode.SelectedIndex), BRFieldModes)
        End Get
        Set(ByVal value As BRFieldModes)
            ' Only the values 0 and 1 name items; a larger value makes the ComboBox throw
            ' ArgumentOutOfRangeException.
            CB_BrailleFieldMode.SelectedIndex = CInt(value)
        End Set
    End Property

    ''' <summary>The window's current field string; a mask type is shown as the list type.</summary>
    Private Function CurrentTypeStr() As String
        If m_strSection = clsContactGlobal.C_XMLCONTACTSETTING_SECTION_EDITTYP Then Return clsXMLContactUser.Get_ContactUserSelected(m_strSection)
        Return clsXMLContactUser.Get_ContactUserSelected(clsContactGlobal.C_XMLCONTACTSETTING_SECTION_LISTTYP)
    End Function

    Public Sub StartSelection()
        Try
            ' The standard strings and the user's named strings are reloaded on every call, which
            ' is how a string named through SetTypeName_Done appears. The current string's
            ' position becomes the selection.
            m_lstTypes = clsXMLContactUser.Get_NamedStrings(m_strSection, clsXMLContactDef.StandardMaskProfiles)
            LB_Types.Items.Clear()
            For Each objType As clsContactSettings.clsMaskProfile In m_lstTypes
                LB_Types.Items.Add(objType.strMaskProfileName)
            Next
            LB_Types.SelectedIndex = clsXMLContactUser.NamedStringPosition(m_lstTypes, CurrentTypeStr())
            LB_Types.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            ' This relies on a selected entry, as set by StartSelection. NewTypeStr carries the
            ' selected profile's field string before Done. Unlike frmSelectPhoneNumber, this form
            ' does not hide itself.
            Case "BT_OK"
                RaiseEvent NewTypeStr(m_lstTypes(LB_Types.SelectedIndex).strMaskProfileFields)
                RaiseEvent Done()
            Case "BT_Cancel"
                RaiseEvent Done()
            Case "BT_Name"
                ' The naming window is created once and reused; its answer arrives through its
                ' Done event, so this form stays open in the meantime.
                If objfrmSetTypeName Is Nothing Then objfrmSetTypeName = New frmSetTypeName
                objfrmSetTypeName.StartEditName(Me.Text, CurrentTypeStr(), "")
        End Select
    End Sub

    Private Sub SetTypeName_Done(ByVal result As DialogResult, ByVal EN As String) Handles objfrmSetTypeName.Done
        If result = DialogResult.OK AndAlso EN.Length > 0 Then
            ' The name is given to the section's current string, not to the entry selected in
            ' LB_Types.
            clsXMLContactUser.Set_NamedString(m_strSection, EN, CurrentTypeStr())
            StartSelection()
        End If
        ' This runs for every answer, so this form comes back to the front even after Cancel.
        Me.BringToFront()
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click, BT_Cancel.Click, BT_Name.Click
        ' The button's Name is the command, so renaming BT_OK, BT_Cancel or BT_Name in the
        ' designer stops its Case from matching.
        DoCommand(CType(sender, Control).Name)
    End Sub

End Class
