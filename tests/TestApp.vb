Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program's window on a fresh user folder and runs its command queue.</summary>
Friend Module TestApp

    Public Function NewFolders() As String
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "calrovel-tests", Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("CALROVEL_USER", Path.Combine(strRoot, "User"))
        Environment.SetEnvironmentVariable("CALROVEL_STORAGECARD", Path.Combine(strRoot, "Card"))
        Return strRoot
    End Function

    ''' <summary>The main window as the program starts it, on the current (or a new) user folder.</summary>
    Public Function StartApp(Optional ByVal boNewFolders As Boolean = True) As clsAppContacts
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList
            objForm.Dispose()
        Next
        If boNewFolders Then NewFolders()
        clsContactSettings.intWriteLog = 0
        Reset_LocalisedFieldName()
        Dim objApp As New clsAppContacts
        objApp.Show()
        objApp.IsActive = True
        Pump(objApp)
        Return objApp
    End Function

    ''' <summary>Lets the window's timer run the queued commands.</summary>
    Public Sub Pump(ByVal objApp As clsAppContacts)
        Dim datEnd As Date = Now.AddSeconds(10)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While (objApp.CommandList.Count > 0 OrElse objApp.CommandTimer.Enabled) AndAlso Now < datEnd
        Application.DoEvents()
    End Sub

    ''' <summary>What the stand-in writes (speech, braille, beep, mail, dial lines) from now on.</summary>
    Public Function CaptureOutput() As StringWriter
        Dim objOutput As New StringWriter
        Console.SetOut(objOutput)
        Return objOutput
    End Function

    Public Sub Click(ByVal objApp As clsAppContacts, ByVal objItem As MenuItem)
        objItem.PerformClick()
        Pump(objApp)
    End Sub

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).Last(Function(f) f.Visible)
    End Function

    ''' <summary>Presses a button of the stand-in's open message box.</summary>
    Public Sub AnswerMsgBox(ByVal objApp As clsAppContacts, ByVal strButton As String)
        Dim objBox As Form = OpenForm(Of Pronto.StandardDialogs.MsgBox)()
        FindButton(objBox, strButton).PerformClick()
        Pump(objApp)
    End Sub

    Public Function FindButton(ByVal objParent As Control, ByVal strText As String) As Button
        For Each objControl As Control In objParent.Controls
            If TypeOf objControl Is Button AndAlso objControl.Text = strText Then Return CType(objControl, Button)
            Dim objFound As Button = FindButton(objControl, strText)
            If objFound IsNot Nothing Then Return objFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Enters a contact through the window's edit dialog, new or the current one: pairs of field
    ''' code and value, shown as the dialog's lines.
    ''' </summary>
    Public Sub EnterContact(ByVal objApp As clsAppContacts, ByVal boNew As Boolean, ByVal ParamArray aryFields() As String)
        Click(objApp, If(boNew, objApp.MenuNewContact, objApp.MenuEditRecord))
        Dim objEdit As frmEditContact = OpenForm(Of frmEditContact)()
        Dim lstCodes As New List(Of String)
        For i As Integer = 0 To aryFields.Length - 1 Step 2
            lstCodes.Add(FieldNum(aryFields(i)).ToString)
        Next
        objEdit.TheDisplay = String.Join(",", lstCodes)
        Dim lstBoxes As List(Of Pronto.Controls.TextBox) = objEdit.Controls.OfType(Of Pronto.Controls.TextBox).ToList
        For i As Integer = 1 To aryFields.Length - 1 Step 2
            lstBoxes(i \ 2 + 1).Text = aryFields(i)
        Next
        If boNew Then objEdit.ButtonAdd.PerformClick() Else objEdit.ButtonOK.PerformClick()
        Pump(objApp)
    End Sub

End Module
