' Stand-in for the device platform's connections between apps (Pronto.Applications.Connection):
' the mail program's request for an address, the hand-over of the address, dialling and the
' contacts sync. What would go to the other app is written to standard output.
Namespace Pronto.Applications

    Public Class Connection

        Public Delegate Sub Del_ContactData(ByVal strContactDataPara As String, ByVal strShow As String, ByVal ConnectionDataTyp As Integer, ByRef intProcessState As Integer)

        Public Class AppConnectionContactData

            Public Enum enContactDataTyp
                ERP
                CC
                BCC
            End Enum

            Private Shared m_Del_ContactData As Del_ContactData

            Public Shared Sub RegisterContactData(ByVal ContactDataHandler As Del_ContactData)
                m_Del_ContactData = ContactDataHandler
            End Sub

            ''' <summary>The mail program's side: asks the registered app for contact data.</summary>
            Public Shared Function RequestContactData(ByVal strContactDataPara As String, ByVal strShow As String, ByVal ConnectionDataTyp As Integer) As Integer
                Dim intProcessState As Integer = -1
                If m_Del_ContactData IsNot Nothing Then m_Del_ContactData(strContactDataPara, strShow, ConnectionDataTyp, intProcessState)
                Return intProcessState
            End Function

            ''' <summary>Hands a value to the mail program.</summary>
            Public Shared Sub ContactData(ByVal Value As String, ByVal strShow As String, ByVal ContactDataTyp As enContactDataTyp, ByRef ReturnCode As Integer)
                Console.WriteLine("mail: " & ContactDataTyp.ToString & " " & Value & " " & strShow)
                ReturnCode = 0
            End Sub

        End Class

        ''' <summary>The contacts sync: the app registers for its result, the sync's side delivers it.</summary>
        Public Class AppConnectionSync

            Public Delegate Sub Del_SyncResult()

            Private Shared m_Del_SyncResult As Del_SyncResult

            Public Shared Sub RegisterSyncResult(ByVal SyncResultHandler As Del_SyncResult)
                m_Del_SyncResult = SyncResultHandler
            End Sub

            Public Shared Sub DeliverSyncResult()
                If m_Del_SyncResult IsNot Nothing Then m_Del_SyncResult()
            End Sub

        End Class

        Public Class AppConnectionDial

            Public Enum enDialTyp
                Dial
                Tones
                SendSMS
            End Enum

            Public Shared Sub Dial(ByVal Number As String, ByVal Text As String, ByVal DialTyp As enDialTyp, ByRef ReturnCode As Integer)
                Console.WriteLine("dial: " & DialTyp.ToString & " " & Number)
                ReturnCode = 0
            End Sub

        End Class

    End Class

End Namespace
