Imports Pronto
''' <summary>
''' Offers the phone numbers of a contact for dialling: "number field name", the first
''' preselected. OK raises Done, then Selected with the chosen number.
''' </summary>
Public Class frmSelectPhoneNumber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run before MyNew, because MyNew hands BT_OK and BT_Cancel to the
    ''' FormReader, and both are Nothing until the designer code creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        Me.MyNew()

    End Sub

    Private Sub MyNew()
        Me.FormReader = New FormReader(Me, False)

        With Me.FormReader
            .LocalizeControls("CONTACT.XML", Nothing)

            .SetDefaultButton(Me.BT_OK)
            .SetCancelButton(Me.BT_Cancel)
        End With
    End Sub

    ''' <summary>
    ''' Callers set PhoneNumbers, and DialType for Selected, before calling Start. Any exception,
    ''' such as PhoneNumbers being Nothing, is caught and leaves the list filled only as far as it
    ''' got.
    ''' </summary>
    Public Sub Start()
        Try
            Me.LB_PhoneNumbers.Items.Clear()
            For Each PhoneNumber As clsPhoneNumber In Me.PhoneNumbers
                ' Items follow the order of PhoneNumbers, so a list index is also the index
                ' DoCommand passes to PhoneNumbers.PhoneNumber; number "123" of field "Home" shows
                ' as "123 Home".
                Me.LB_PhoneNumbers.Items.Add(PhoneNumber.Number & " " & PhoneNumber.FieldName)
            Next

            If Me.LB_PhoneNumbers.Items.Count > 0 Then
                Me.LB_PhoneNumbers.SelectedIndex = 0
            End If

            Me.LB_PhoneNumbers.Focus()

        Catch ex As Exception
        End Try
    End Sub

#Region "  Events   "

    Public Event Done()
    Public Event Selected(ByVal PhoneNumber As clsPhoneNumber, ByVal DialType As Pronto.Applications.Connection.AppConnectionDial.enDialTyp)
#End Region

    ''' <summary>
    ''' Done is raised first for both buttons. Selected follows only for OK with an entry selected,
    ''' so an empty list gives Done alone. Hide keeps the form for a later Start.
    ''' </summary>
    Private Sub DoCommand(ByVal Name As String)
        RaiseEvent Done()
        If Name = "ButtonOk" AndAlso Me.LB_PhoneNumbers.SelectedIndex >= 0 Then
            RaiseEvent Selected(Me.PhoneNumbers.PhoneNumber(Me.LB_PhoneNumbers.SelectedIndex), Me.DialType)
        End If
        Me.Hide()
    End Sub

    Private Sub BT_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        Me.DoCommand("ButtonOk")
    End Sub

    Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        Me.DoCommand("ButtonCancel")
    End Sub

    Private WithEvents FormReader As Pronto.FormReader

    Public DialType As Pronto.Applications.Connection.AppConnectionDial.enDialTyp
    Public PhoneNumbers As clsPhoneNumbers

End Class
