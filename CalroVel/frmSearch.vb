' Search options dialog that is reused between searches. Before showing it, the caller sets
' SearchStr, SearchDir and the integer detail-mask flag. Each activation copies those public
' fields into the text box, direction list and check box. OK copies the controls back into the
' same fields, raises Done(True) and hides the form. Cancel raises Done(False) and hides it
' without touching the fields. Active follows the form's Activated and Deactivate events.
Option Strict On
Option Explicit On

Imports Pronto

Public Class frmSearch
    Inherits System.Windows.Forms.Form

    Private WithEvents FormReader As Pronto.FormReader
    Private objclsSearch_Strings As Search_Strings
    Public SearchStr As String
    Public SearchDir As SearchDirection
    ''' <summary>
    ''' A value of 0 shows the box unchecked and any other value shows it checked. OK writes back
    ''' only 0 or 1.
    ''' </summary>
    Public intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask As Integer = 0
    Public Active As Boolean
    Public AppClosing As Boolean
	
	Event Done(ByVal OK As Boolean)
	
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        MyNew()
    End Sub
	
	Private Sub MyNew()
        AddHandler Me.Deactivate, AddressOf OnMyDeactivate

		' Created before LocalizeStrings runs, so the defaults in Search_Strings are what the list
		' shows if localization supplies no replacements.
		objclsSearch_Strings = New Search_Strings
        FormReader = New FormReader(Me, False)
        With FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
            .LocalizeStrings(objclsSearch_Strings, "CONTACT.XML", "")
            .SetDefaultButton(Me.ButtonOK)
            .SetCancelButton(Me.ButtonCancel)
        End With
		
		' Runs after LocalizeStrings so the list gets the localized texts. Item 0 is forward and
		' item 1 is backwards, which is the index order that Activated and DoCommand rely on.
		LoadLangSettings()
		
	End Sub

    Public Sub StartSelection()
        SearchText.Focus()
    End Sub

	Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		Active = True
		ListDirection.Visible = True
		
		' A SearchDir matching neither case leaves the list's selection as it was.
		Select Case SearchDir
			Case SearchDirection.SearchForward
				ListDirection.SelectedIndex = 0
            Case SearchDirection.SearchBackwards
                ListDirection.SelectedIndex = 1
        End Select

		Select Case Me.intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask
            Case = 0
                Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Checked = False
            Case Else
                Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Checked = True
        End Select
        ' Reloading the text box from SearchStr on every activation discards text typed before a
        ' Cancel.
        SearchText.Text = SearchStr
		SearchText.Focus()
		
	End Sub
	
    Private Sub OnMyDeactivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Active = False
    End Sub
	
	Private Sub DoCommand(ByVal Cmd As String)
        Select Case Cmd

            Case "ButtonOK"
                Me.SearchStr = Me.SearchText.Text
                Dim intIndex As Integer = Me.ListDirection.SelectedIndex

                ' Any index other than 0, including -1 when nothing is selected, is treated as
                ' backwards.
                If intIndex = 0 Then
                    Me.SearchDir = SearchDirection.SearchForward
                Else
                    Me.SearchDir = SearchDirection.SearchBackwards
                End If

                If Me.CB_SearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask.Checked = False Then
                    Me.intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask = 0
                Else
                    Me.intSearchInDisplayDetailMaskTooIfDifferentFromDisplayMasterMask = 1
                End If

                ' The fields are already updated when Done handlers run, and the form is still
                ' visible at that point.
                RaiseEvent Done(True)
                Me.Hide()

            Case "ButtonCancel"
                RaiseEvent Done(False)
                Me.Hide()

        End Select
    End Sub

    ''' <summary>
    ''' Selecting the whole text on focus lets typing replace the previous search string at once.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchText.GotFocus
        With CType(sender, System.Windows.Forms.TextBox)
            .SelectAll()
        End With
    End Sub
	
	Private Sub LoadLangSettings()
		With ListDirection
			.Items.Clear()
			.Items.Add(Me.objclsSearch_Strings.SearchForward)
			.Items.Add(Me.objclsSearch_Strings.SearchBackwards)
		End With
	End Sub

    ''' <summary>
    ''' Both buttons route through DoCommand by name, so these strings must match its Case labels
    ''' exactly.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        DoCommand("ButtonOK")
    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        DoCommand("ButtonCancel")
    End Sub

    Private Class Search_Strings
        Public SearchForward As String = "search forward"
        Public SearchBackwards As String = "search back"
    End Class

End Class
