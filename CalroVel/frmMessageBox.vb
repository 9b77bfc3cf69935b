''' <summary>
''' Shows a caption and message in a small dialog whose controls are localized through FormReader;
''' clicking OK goes through DoCommand, which raises Done and leaves closing the form to the
''' handler.
''' </summary>
Public Class frmMessageBox
  Public Sub New(ByVal pCaption As String, ByVal pMessage As String)
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    MyNew(pCaption, pMessage)
  End Sub

#Region " Components "

  Private WithEvents FormReader As Pronto.FormReader
#End Region
#Region " DoneEvent "
  Public Event Done()
#End Region

  ''' <summary>
  ''' Must run after InitializeComponent, because it uses btnOK and txtName.
  ''' </summary>
  Private Sub MyNew(ByVal pCaption As String, ByVal pMessage As String)
    FormReader = New Pronto.FormReader(Me, False)
    With FormReader
      .LocalizeControls("CONTACT.XML", Nothing)
      .SetDefaultButton(btnOK)
    End With
    Me.Text = pCaption
    txtName.Text = pMessage
  End Sub

  ''' <summary>
  ''' Focus moves to the message box again on every activation.
  ''' </summary>
  Private Sub frmMessageBox_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    Me.BringToFront()
    Me.Focus()
    txtName.Focus()
  End Sub


#Region " DoCommand "
  ''' <summary>
  ''' Any command name not listed does nothing.
  ''' </summary>
  Private Sub DoCommand(ByVal Cmd As String)
    Select Case Cmd
      Case "btnOK"
        RaiseEvent Done()
    End Select
  End Sub
#End Region

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    DoCommand("btnOK")
  End Sub
End Class
