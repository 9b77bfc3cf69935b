' Asks the user for a 1-based position among a sorted set of contacts and reports it through the
' Done event rather than a modal return value. The caller first calls Start_frmGotoContact with
' the current position and the count, which fills the boxes and stores the count as the upper
' bound. OK accepts only text that is all digits and within 1 to the count, and shows a localized
' message otherwise. OK and Cancel both raise Done and hide the form rather than closing it.
Imports Pronto
Public Class frmGotoContact
#Region "strings"
    Private Class frmGotoContact_Strings
        ''' <summary>
        ''' Default text, which LocalizeStrings may replace from CONTACT.XML; the count is appended
        ''' when shown, e.g. "... between 1 and 25".
        ''' </summary>
        Public MsgBox_InsertValidNumber As String = "Please insert a number between 1 and"
    End Class
    Private objfrmGotoContact_Strings As frmGotoContact_Strings
#End Region
#Region "defines"
    Private WithEvents FormReader As FormReader
    Public Event Done(ByVal result As DialogResult, ByVal SortPosition As Integer)
    Private m_intSortedContactCount As Integer = 0
    ''' <summary>
    ''' Added to the shown position and subtracted from the chosen one; at zero both pass through
    ''' unchanged.
    ''' </summary>
    Private Const C_POSITION_STARTINGPOINT As Integer = 0
#End Region
#Region "constructors"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyNew()
    End Sub
    Private Sub MyNew()
        ' A failure during localization or button setup is swallowed, so the default strings stay
        ' in use.
        Try
            FormReader = New FormReader(Me)
            objfrmGotoContact_Strings = New frmGotoContact_Strings
            With FormReader
                .LocalizeControls("CONTACT.XML")
                .LocalizeStrings(objfrmGotoContact_Strings, "CONTACT.XML")
                .SetDefaultButton(BT_OK)
                .SetCancelButton(BT_Cancel)
            End With
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Public Sub Start_frmGotoContact(ByVal ActualPosition As Integer, ByVal SortedContactCount As Integer)
        Dim intPosition As Integer = ActualPosition + C_POSITION_STARTINGPOINT
        m_intSortedContactCount = SortedContactCount
        TB_FromContacts.Text = SortedContactCount.ToString
        TB_GotoContactNo.Text = intPosition.ToString
        TB_GotoContactNo.Focus()
    End Sub

    Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        Try
            Dim blnGotoOk As Boolean = True
            Dim strGoto As String = TB_GotoContactNo.Text
            ' An empty string passes this loop, but CInt then throws, the result becomes 0, and
            ' the range check rejects it.
            For i As Integer = 0 To strGoto.Length - 1
                If Char.IsNumber(strGoto(i)) = False Then
                    blnGotoOk = False
                    Exit For
                End If
            Next
            If blnGotoOk = False Then
                Dim strMessage As String = objfrmGotoContact_Strings.MsgBox_InsertValidNumber & " " & m_intSortedContactCount.ToString
                StandardDialogs.MsgBox.Show(strMessage, StandardDialogs.MsgBox.enButtons.OK_Only, , AddressOf MBInvalidInput_done)
                Exit Sub
            End If
            Dim intGoto As Integer
            ' Digit strings too large for Integer also land here and become 0, which is rejected
            ' below.
            Try
                intGoto = CInt(strGoto)
            Catch ex As Exception
                intGoto = 0
            End Try
            ' With a count of 0 every entry is rejected.
            If intGoto <= 0 Then
                blnGotoOk = False
            ElseIf intGoto > m_intSortedContactCount Then
                blnGotoOk = False
            End If
            If blnGotoOk = False Then
                Dim strMessage As String = objfrmGotoContact_Strings.MsgBox_InsertValidNumber & " " & m_intSortedContactCount.ToString
                StandardDialogs.MsgBox.Show(strMessage, StandardDialogs.MsgBox.enButtons.OK_Only, , AddressOf MBInvalidInput_done)
                Exit Sub
            End If
            RaiseEvent Done(DialogResult.OK, intGoto - C_POSITION_STARTINGPOINT)
            Me.Hide()
        Catch ex As Exception
            TB_GotoContactNo.Focus()
        End Try
    End Sub
    Private Sub MBInvalidInput_done(ByVal result As Windows.Forms.DialogResult)
        Select Case result
            Case DialogResult.OK
                TB_GotoContactNo.Focus()
        End Select
        Me.BringToFront()
    End Sub

    Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        ' Position 0 is never produced by a valid OK.
        RaiseEvent Done(DialogResult.Cancel, 0)
        Me.Hide()
    End Sub
    Private Sub FormReader_ON_SpeechOut(ByVal C As Pronto.FormReader.clsControl, ByRef content As String, ByRef label As String, _
                                        ByRef ContentSpeechControl As ParserControl) Handles FormReader.ON_SpeechOut
        ' The input box is recognised by matching its left and top coordinates, and its speech
        ' gets the label and total count appended.
        If C.C.Left.ToString & ":" & C.C.Top.ToString = TB_GotoContactNo.Left.ToString & ":" & TB_GotoContactNo.Top.ToString Then
            content = content & " " & L_FromContacts.Text & " " & TB_FromContacts.Text
        End If
    End Sub

End Class
