' Stand-in for the device platform's standard dialogs (Pronto.StandardDialogs): small windows that,
' like the device's, are not modal: Show returns at once and the answer comes through a callback
' or event.
Namespace Pronto.StandardDialogs

    ''' <summary>A small window of plain controls with OK and Cancel below its content.</summary>
    Public MustInherit Class DialogWindow
        Inherits Form

        Protected ReadOnly ButtonPanel As New FlowLayoutPanel

        Protected Sub New(ByVal Caption As String, ByVal ParamArray Buttons() As String)
            Text = Caption
            Size = New Size(420, 260)
            ButtonPanel.Dock = DockStyle.Bottom
            ButtonPanel.Height = 34
            For Each strButton As String In Buttons
                Dim bt As New Button
                bt.Text = strButton
                AddHandler bt.Click, AddressOf Button_Click
                ButtonPanel.Controls.Add(bt)
            Next
            Controls.Add(ButtonPanel)
            AcceptButton = CType(ButtonPanel.Controls(0), Button)
        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
            Hide()
            OnAnswer(CType(sender, Button).Text)
            Close()
        End Sub

        Protected MustOverride Sub OnAnswer(ByVal ButtonText As String)

    End Class

    Public Class MsgBox
        Inherits DialogWindow

        Public Enum enButtons
            OK_Only
            YesNo
        End Enum

        Public Enum enDefaultBt
            vbDefaultButton1
            Button2
        End Enum

        Public Delegate Sub MsgBoxDone(ByVal result As DialogResult)

        Private ReadOnly m_Done As MsgBoxDone

        Private Sub New(ByVal Text As String, ByVal Buttons As enButtons, ByVal DefaultButton As enDefaultBt, ByVal Done As MsgBoxDone)
            MyBase.New("", If(Buttons = enButtons.YesNo, {"Yes", "No"}, {"OK"}))
            Dim objLabel As New Label
            objLabel.Text = Text
            objLabel.Dock = DockStyle.Fill
            Controls.Add(objLabel)
            If DefaultButton = enDefaultBt.Button2 AndAlso ButtonPanel.Controls.Count > 1 Then AcceptButton = CType(ButtonPanel.Controls(1), Button)
            m_Done = Done
        End Sub

        Public Overloads Shared Sub Show(ByVal Text As String, ByVal Buttons As enButtons, Optional ByVal DefaultButton As enDefaultBt = enDefaultBt.vbDefaultButton1, Optional ByVal Done As MsgBoxDone = Nothing)
            Console.WriteLine("message: " & Text)
            Dim objBox As New MsgBox(Text, Buttons, DefaultButton, Done)
            CType(objBox, Form).Show()
            objBox.BringToFront()
        End Sub

        Protected Overrides Sub OnAnswer(ByVal ButtonText As String)
            If m_Done IsNot Nothing Then m_Done(CType([Enum].Parse(GetType(DialogResult), ButtonText), DialogResult))
        End Sub

    End Class

    Public Class SelectFolderDlg
        Inherits DialogWindow

        Public Event done(ByVal result As DialogResult, ByVal fullname As String)

        Private ReadOnly txtFolder As New System.Windows.Forms.TextBox

        Public Sub New()
            MyBase.New("folder", "OK", "Cancel")
            txtFolder.Dock = DockStyle.Top
            Controls.Add(txtFolder)
        End Sub

        Public Overloads Sub Show(ByVal Folder As String)
            txtFolder.Text = Folder
            MyBase.Show()
        End Sub

        Protected Overrides Sub OnAnswer(ByVal ButtonText As String)
            If ButtonText = "OK" Then
                RaiseEvent done(DialogResult.OK, txtFolder.Text)
            Else
                RaiseEvent done(DialogResult.Cancel, "")
            End If
        End Sub

    End Class

    Public Class OpenFileDlg
        Inherits DialogWindow

        Public Enum enButton
            OK_is_pressed
            Cancel
        End Enum

        Public Class clsFileFilter
            Public FileSearchPattern As String = "*.*"
        End Class

        Public Event done(ByVal result As enButton, ByVal fullname As String)

        Public Directory As String = ""
        Public ReadOnly FileFilter As New clsFileFilter
        Private ReadOnly lstFiles As New ListBox

        Public Sub New()
            MyBase.New("file", "OK", "Cancel")
            lstFiles.Dock = DockStyle.Fill
            Controls.Add(lstFiles)
            lstFiles.BringToFront()
        End Sub

        Public Overloads Sub Show()
            lstFiles.Items.Clear()
            ' The device's file names are not case-sensitive: "*.VCF" finds "a.vcf".
            For Each strFile As String In IO.Directory.GetFiles(Directory)
                If Path.GetFileName(strFile).ToUpper Like FileFilter.FileSearchPattern.ToUpper Then lstFiles.Items.Add(Path.GetFileName(strFile))
            Next
            If lstFiles.Items.Count > 0 Then lstFiles.SelectedIndex = 0
            MyBase.Show()
        End Sub

        Protected Overrides Sub OnAnswer(ByVal ButtonText As String)
            If ButtonText = "OK" AndAlso lstFiles.SelectedItem IsNot Nothing Then
                RaiseEvent done(enButton.OK_is_pressed, Path.Combine(Directory, CStr(lstFiles.SelectedItem)))
            Else
                RaiseEvent done(enButton.Cancel, "")
            End If
        End Sub

    End Class

End Namespace
