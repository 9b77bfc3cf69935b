Imports Pronto
''' <summary>
''' Offers the named filter rules (the standard ones and the user's) and a box for the filter
''' value. A rule can be edited in frmEditFilterRule; it is kept as the user's rule of that name.
''' </summary>
Public Class frmSelectFilter
    Inherits System.Windows.Forms.Form

    Private WithEvents FormReader As Pronto.FormReader
    Private WithEvents objfrmEditFilterRule As frmEditFilterRule
    ''' <summary>
    ''' Parallel to LB_Rules.Items, so a list box index picks the matching rule here.
    ''' </summary>
    Private m_lstRules As List(Of clsContactSettings.clsMaskProfile)

    ''' <summary>
    ''' Handlers set the ByRef argument to supply the filter value currently in use; StartSelection
    ''' shows "" when no handler sets it.
    ''' </summary>
    Public Event GetFilterValue(ByRef FilterValue As String)
    Public Event Done(ByVal result As DialogResult, ByVal FilterRule As String, ByVal FilterValue As String)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyNew()
    End Sub

    Private Sub MyNew()
        Me.FormReader = New FormReader(Me, False)
        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
            .SetDefaultButton(Me.BT_OK)
            .SetCancelButton(Me.BT_Cancel)
        End With
    End Sub

    Public Sub DoShow()
        Me.Show()
    End Sub

    ''' <summary>Shows the rules, the active one preselected, and the current filter value.</summary>
    Public Sub StartSelection()
        Try
            Dim strValue As String = ""
            RaiseEvent GetFilterValue(strValue)
            TB_FilterValue.Text = strValue
            ' The standard rules come first, then the user's; a user rule replaces the standard
            ' rule of the same name and is moved to the end.
            m_lstRules = clsXMLContactUser.Get_NamedStrings(clsContactGlobal.C_XMLCONTACTSETTING_SECTION_FILTERTYP, clsXMLContactDef.StandardFilterRules)
            LB_Rules.Items.Clear()
            For Each objRule As clsContactSettings.clsMaskProfile In m_lstRules
                LB_Rules.Items.Add(objRule.strMaskProfileName)
            Next
            Dim strActive As String = clsXMLContactUser.Get_ContactUserSelected(clsContactGlobal.C_XMLCONTACTSETTING_SECTION_FILTERTYP)
            ' Finds the active rule by its fields string; with no match, the first rule is
            ' selected.
            LB_Rules.SelectedIndex = clsXMLContactUser.NamedStringPosition(m_lstRules, strActive)
            TB_FilterValue.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "BT_OK"
                ' Reports the rule's fields, not its name; the form stays open after this.
                RaiseEvent Done(DialogResult.OK, m_lstRules(LB_Rules.SelectedIndex).strMaskProfileFields, TB_FilterValue.Text)
            Case "BT_Cancel"
                RaiseEvent Done(DialogResult.Cancel, "", "")
            Case "BT_EditRule"
                If objfrmEditFilterRule Is Nothing Then objfrmEditFilterRule = New frmEditFilterRule
                ' The edit form receives the selected rule's name and fields; its Done event is
                ' handled in EditFilterRule_Done.
                objfrmEditFilterRule.StartEditRule(m_lstRules(LB_Rules.SelectedIndex).strMaskProfileName, m_lstRules(LB_Rules.SelectedIndex).strMaskProfileFields)
        End Select
    End Sub

    Private Sub EditFilterRule_Done(ByVal result As DialogResult, ByVal EN As String) Handles objfrmEditFilterRule.Done
        If result = DialogResult.OK Then
            Dim intSelected As Integer = LB_Rules.SelectedIndex
            ' Saves the edited fields under the selected rule's name in the user file, which makes
            ' it a user rule from then on.
            clsXMLContactUser.Set_NamedString(clsContactGlobal.C_XMLCONTACTSETTING_SECTION_FILTERTYP, m_lstRules(intSelected).strMaskProfileName, EN)
            ' The list entry is updated as well, so a following OK reports the edited fields
            ' without calling StartSelection again.
            m_lstRules(intSelected).strMaskProfileFields = EN
        End If
        Me.BringToFront()
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click, BT_Cancel.Click, BT_EditRule.Click
        DoCommand(CType(sender, Control).Name)
    End Sub

End Class
