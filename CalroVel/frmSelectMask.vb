Imports Pronto
''' <summary>
''' Chooses the mask profiles for the display master mask, the display detail mask and the edit
''' mask, and how they follow each other (the parting). OK saves the choice.
''' </summary>
Public Class frmSelectMask
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default English texts; LocalizeStrings replaces them from CONTACT.XML where entries exist.
    ''' </summary>
    Private Class frmSelectMask_Strings
        Public txt_Parting_EachMaskOnItsOwn As String = "each mask on its own"
        Public txt_Parting_DetailMaskFollows As String = "detail mask follows master mask"
        Public txt_Parting_DetailAndEditMaskFollow As String = "detail and edit mask follow master mask"
    End Class

    Private objfrmSelectMask_Strings As frmSelectMask_Strings

    Private WithEvents FormReader As Pronto.FormReader

    ''' <summary>
    ''' On OK the event carries the master display and edit profiles' fields, plus whether the
    ''' contacts must be sorted again; Cancel sends empty strings and False.
    ''' </summary>
    Public Event frmSelectMask_Done(ByVal result As DialogResult, ByVal strDisplayMaskFields As String, ByVal strEditMaskFields As String, ByVal boReSort As Boolean)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyNew()
    End Sub

    Private Sub MyNew()
        Me.FormReader = New FormReader(Me, False)
        objfrmSelectMask_Strings = New frmSelectMask_Strings
        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
            .SetDefaultButton(Me.BT_OK)
            .SetCancelButton(Me.BT_Cancel)
            .LocalizeStrings(objfrmSelectMask_Strings, "CONTACT.XML", "")
        End With
        ' In the order of clsContactSettings.ActiveSetting_DisplayAndEditMaskParting's values.
        CB_Parting.Items.Add(objfrmSelectMask_Strings.txt_Parting_EachMaskOnItsOwn)
        CB_Parting.Items.Add(objfrmSelectMask_Strings.txt_Parting_DetailMaskFollows)
        CB_Parting.Items.Add(objfrmSelectMask_Strings.txt_Parting_DetailAndEditMaskFollow)
    End Sub

    ''' <summary>Fills the lists with the profile names and preselects the active settings.</summary>
    Public Sub Init()
        Try
            ' All three lists get the same profile names in the same order, so a list index is a
            ' profile position.
            For Each CB As ComboBox In {CB_DisplayMasterMask, CB_DisplayDetailMask, CB_EditMask}
                CB.Items.Clear()
                For intPosition As Integer = 0 To clsContactSettings.GetMaskProfilesCount - 1
                    CB.Items.Add(clsContactSettings.GetMaskProfile(intPosition).strMaskProfileName)
                Next
            Next
            ' The stored positions are converted with CInt, so each must be a numeric value within
            ' the profile count.
            CB_DisplayMasterMask.SelectedIndex = CInt(clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition)
            CB_DisplayDetailMask.SelectedIndex = CInt(clsContactSettings.ActiveSetting_DisplayDetailMaskProfilePosition)
            CB_EditMask.SelectedIndex = CInt(clsContactSettings.ActiveSetting_EditMaskProfilePosition)
            ' The stored parting is clamped to the three entries: for example 5 gives 2 and -1
            ' gives 0.
            CB_Parting.SelectedIndex = Math.Max(0, Math.Min(2, clsContactSettings.ActiveSetting_DisplayAndEditMaskParting))
            CB_DisplayMasterMask.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SaveAndExit()
        ' Computed before the setters below run, because they overwrite the stored master
        ' position. The stored text is compared with the new index as text.
        Dim boReSort As Boolean = clsContactSettings.ActiveSetting_SortByDisplayMasterMask <> 0 AndAlso
            clsContactSettings.ActiveSetting_DisplayMasterMaskProfilePosition <> CB_DisplayMasterMask.SelectedIndex.ToString
        ' Each SetAndWrite call takes the profile position and stores it as the active setting.
        clsContactSettings.SetAndWriteActiveSettingsDisplayMasterMaskProfile(CB_DisplayMasterMask.SelectedIndex)
        clsContactSettings.SetAndWriteActiveSettingsDisplayDetailMaskProfile(CB_DisplayDetailMask.SelectedIndex)
        clsContactSettings.SetAndWriteActiveSettingsEditMaskProfile(CB_EditMask.SelectedIndex)
        ' The parting is stored as the combo index, which follows the order of the items added in
        ' MyNew.
        clsContactSettings.ActiveSetting_DisplayAndEditMaskParting = CB_Parting.SelectedIndex
        ' Reads the fields back from the active settings, so they reflect the profiles just set.
        RaiseEvent frmSelectMask_Done(DialogResult.OK, clsContactSettings.ActiveSetting_DisplayMasterMaskProfileFields, clsContactSettings.ActiveSetting_EditMaskProfileFields, boReSort)
    End Sub

    Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd
            Case "BT_OK"
                SaveAndExit()
            Case "BT_Cancel"
                ' Cancel reports no change and saves nothing.
                RaiseEvent frmSelectMask_Done(DialogResult.Cancel, "", "", False)
        End Select
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BT_OK.Click, BT_Cancel.Click
        DoCommand(CType(sender, Control).Name)
    End Sub

End Class
