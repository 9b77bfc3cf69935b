' Stand-in for the device platform's screen reader (Pronto.FormReader): no braille display or
' speech synthesizer here, so what it would say or show is written to standard output.
Namespace Pronto

    Public Class ParserControl
    End Class

    Public Class FormReader

        Public Class clsControl
            Public C As Control
            Public BRLDescription As String = ""
            Public SPCDescription As String = ""

            Public Sub New(ByVal TheControl As Control)
                C = TheControl
            End Sub
        End Class

        Public Class clsLocalisationData
            Public AutoSpeech As String = ""
        End Class

        Public Event ON_SpeechOut(ByVal C As clsControl, ByRef content As String, ByRef label As String, ByRef ContentSpeechControl As ParserControl)
        Public Event ON_BrailleOut(ByVal C As clsControl, ByRef S As String, ByRef A As String)
        Public Event ON_NeedDescription(ByVal C As clsControl)
        Public Event ON_DeviceKey(ByVal C As clsControl, ByVal ie As Keyboard.clsDeviceKeys, ByRef Consumed As Boolean)
        Public Event ON_MenuClosed(ByVal manually As Boolean)

        Private ReadOnly m_Form As Form
        Private ReadOnly m_LocalisationData As New Dictionary(Of Control, clsLocalisationData)

        Public Sub New(ByVal TheForm As Form, Optional ByVal boFlag As Boolean = False)
            m_Form = TheForm
            m_Form.KeyPreview = True
            AddHandler m_Form.KeyDown, AddressOf Form_KeyDown
            If m_Form.Menu IsNot Nothing Then AddHandler m_Form.Menu.Collapse, AddressOf Menu_Collapse
            WatchFocus(m_Form)
        End Sub

        Private Sub Menu_Collapse(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent ON_MenuClosed(True)
        End Sub

        Private Sub WatchFocus(ByVal Parent As Control)
            For Each Child As Control In Parent.Controls
                AddHandler Child.Enter, AddressOf Control_Enter
                AddHandler Child.TextChanged, AddressOf Control_TextChanged
                WatchFocus(Child)
            Next
        End Sub

        ''' <summary>A braille display follows the text of the focused control as it changes.</summary>
        Private Sub Control_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_Form.ActiveControl Is sender Then Control_Enter(sender, e)
        End Sub

        Private Sub Control_Enter(ByVal sender As Object, ByVal e As EventArgs)
            Dim objControl As New clsControl(CType(sender, Control))
            RaiseEvent ON_NeedDescription(objControl)
            Dim S As String = objControl.C.Text
            Dim A As String = objControl.BRLDescription
            RaiseEvent ON_BrailleOut(objControl, S, A)
            Console.WriteLine("braille: " & (A & " " & S).Trim())
        End Sub

        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Dim Consumed As Boolean = False
            Dim objKeys As New Keyboard.clsDeviceKeys
            objKeys.DeviceKeyString = e.KeyCode.ToString
            RaiseEvent ON_DeviceKey(FocusedControl(), objKeys, Consumed)
            If Consumed Then
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Function FocusedControl() As clsControl
            Return New clsControl(If(m_Form.ActiveControl, CType(m_Form, Control)))
        End Function

        ''' <summary>True while a message box of the platform has the focus.</summary>
        Public ReadOnly Property IsFocusedElementMessage As Boolean
            Get
                Return TypeOf Form.ActiveForm Is StandardDialogs.MsgBox
            End Get
        End Property

        ''' <summary>Asks the form for what to say now, and says it.</summary>
        Public Sub GotInfo()
            Dim content As String = ""
            Dim label As String = ""
            Dim objParserControl As ParserControl = Nothing
            RaiseEvent ON_SpeechOut(FocusedControl(), content, label, objParserControl)
            Console.WriteLine("speech: " & (label & " " & content).Trim())
        End Sub

        Public Sub SpeechOut(ByVal Text As String, ByVal boInterrupt As Boolean, ByVal objParserControl As Object, ByVal boFlag As Boolean)
            Console.WriteLine("speech: " & Text)
        End Sub

        Public Property LocalisationData(ByVal C As Control) As clsLocalisationData
            Get
                If Not m_LocalisationData.ContainsKey(C) Then m_LocalisationData(C) = New clsLocalisationData
                Return m_LocalisationData(C)
            End Get
            Set(ByVal value As clsLocalisationData)
                m_LocalisationData(C) = value
            End Set
        End Property

        ''' <summary>The device would load translated texts here; the stand-in keeps the given ones.</summary>
        Public Sub LocalizeControls(ByVal FileName As String, Optional ByVal obj As Object = Nothing)
        End Sub

        Public Sub LocalizeStrings(ByVal obj As Object, ByVal FileName As String, Optional ByVal Section As String = "")
        End Sub

        Public Sub SetDefaultButton(ByVal Button As IButtonControl)
            m_Form.AcceptButton = Button
        End Sub

        Public Sub SetCancelButton(ByVal Button As IButtonControl)
            m_Form.CancelButton = Button
        End Sub

    End Class

    Namespace Keyboard
        Public Class clsDeviceKeys
            Public DeviceKeyString As String = ""
        End Class
    End Namespace

End Namespace
