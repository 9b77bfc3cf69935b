' Drives an edit form whose up to 50 usable text boxes each show one contact field, chosen by a
' comma-separated list of field codes in TheDisplay. Contact data never lives here: values are
' pulled through GetContactField and written back through PutContactField, both answered by the
' form's owner. The owner sets Mode, TheDisplay and StartingFieldCodeNumber, then calls
' Init_frmEditContact, which sets up the buttons, fills the boxes and places focus. The OK, Add,
' Delete, Close and Cancel buttons go through DoCommand, which saves or deletes as the mode calls
' for, raises Done and hides the form.
Imports VB = Microsoft.VisualBasic
Imports Pronto
Public Class frmEditContact

    ''' <summary>
    ''' Comma-separated field codes; the nth code is shown in text box n, so the order of the codes
    ''' sets the order of the lines.
    ''' </summary>
    Public iTheDisplay As String
    Public Active As Boolean
    ''' <summary>
    ''' Init_frmEditContact and OkAndDone act on "EDT", "NEW" and "SHOW"; any other value gets the
    ''' same buttons as "EDT", but saves nothing on OK.
    ''' </summary>
    Public Mode As String
    Public AppClosing As Boolean

    ''' <summary>
    ''' Field code to focus on the next Init_frmEditContact; that call reads it and then resets it
    ''' to 0.
    ''' </summary>
    Private iStartingFieldCodeNumber As Integer
    Private FocusFieldCodeNumber As Integer
    ''' <summary>
    ''' Box index of the focused field; DoOneLine sets it during display, and InitFocus reads it.
    ''' </summary>
    Private FocusFieldIndexNumber As Integer

    ''' <summary>
    ''' Values loaded in "EDT" display, compared with the box text on save; in "NEW" mode they stay
    ''' "", so typing any name sets the name-change flag.
    ''' </summary>
    Private m_strLastNameOld As String
    Private m_strFirstNameOld As String
    Private m_strCompanyOld As String
    Private m_strFileAsOld As String
    ''' <summary>
    ''' Change flags passed to EventUpdateContact; Init_frmEditContact clears them each time the
    ''' form is prepared.
    ''' </summary>
    Private m_boFileAsChanged As Boolean
    Private m_boLastNameOrFirstNameOrCompanyChanged As Boolean
    Private m_boContactChanged As Boolean

    Public Event Done()
    Public Event PreDoneNew()
    Public Event DeleteContact()
    Public Event DeleteContactDirect()
    Public Event AddNewContact()
    ''' <summary>
    ''' The two name flags come from the comparisons in DoOneLine, boNewContact is True only from
    ''' the "NEW" path, and boContactChanged is True when any PutContactField handler reported a
    ''' value change.
    ''' </summary>
    Public Event EventUpdateContact(ByVal boFileAsChanged As Boolean, ByVal boLastNameOrFirstNameOrCompanyChanged As Boolean, ByVal boNewContact As Boolean, ByVal boContactChanged As Boolean)
    Public Event SetCurrentContact()
    ''' <summary>
    ''' The handler fills FieldVal by reference with the stored value for FieldCode.
    ''' </summary>
    Public Event GetContactField(ByVal FieldCode As String, ByRef FieldVal As String)
    ''' <summary>
    ''' The handler sets boValChanged when the stored value actually changed.
    ''' </summary>
    Public Event PutContactField(ByVal FieldCode As String, ByVal FieldVal As String, ByRef boValChanged As Boolean)

    ''' <summary>
    ''' Indexes 0 to 50 (51 boxes); DoByString only uses 1 to 50.
    ''' </summary>
    Dim arTextBox(50) As Controls.TextBox
    Dim arTextBoxDescription(50) As clsTextBoxDescription

    Private WithEvents FormReader As FormReader

    Public Sub New()
        MyBase.New()
        '-------------------------------
        'This call is required by the Windows Form Designer.
        '
        InitializeComponent()
        '
        'Add any initialization after the InitializeComponent() call
        '-------------------------------
        '/////////////////////////////
        MyNew()

    End Sub 'New

    Private Sub MyNew()
        '/////////////////////////////
        AddHandler Me.Deactivate, AddressOf OnMyDeactivate
        AddMyEdits()

        ' The reader supplies the braille and speech descriptions for controls, and it takes the
        ' default and cancel buttons.
        FormReader = New FormReader(Me, False)
        With FormReader
            .LocalizeControls("CONTACT.XML", Nothing)
        End With
        Dim I As Integer
        ' Runs after LocalizeControls, so every dynamic box ends with its localisation data set to
        ' Nothing.
        For I = 0 To 50
            FormReader.LocalisationData(arTextBox(I)) = Nothing
        Next
        m_strLastNameOld = ""
        m_strFirstNameOld = ""
        m_strCompanyOld = ""
        m_strFileAsOld = ""
        m_boFileAsChanged = False
        m_boLastNameOrFirstNameOrCompanyChanged = False
        m_boContactChanged = False

    End Sub

    ''' <summary>
    ''' Creates one disabled box at (X2, Y) and its description record, with both descriptions set
    ''' to L until a display pass replaces them.
    ''' </summary>
    Private Sub AddOneLabelTextBox(ByVal I As Integer, ByVal X1 As Integer, ByVal X2 As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal L As String)
        Dim T As Controls.TextBox
        Dim TDesc As clsTextBoxDescription

        T = New Controls.TextBox
        TDesc = New clsTextBoxDescription

        With T
            .Location = New System.Drawing.Point(X2, Y)
            ' The width takes the label gap off W: with 10, 50 and 250 the box is 210 wide and 20
            ' high.
            .Size = New System.Drawing.Size(W - (X2 - X1), 20)
            .Text = ""
            .Enabled = False
        End With

        TDesc.DescriptionBraille = L
        TDesc.DescriptionSpeech = L

        TDesc.Ori = ""

        ' Focus selects the text, and any text change marks the box modified for the save pass.
        AddHandler T.GotFocus, AddressOf TextBox_GotFocus
        AddHandler T.TextChanged, AddressOf TextBox_TextChanged
        Me.Controls.Add(T)


        arTextBox(I) = T
        arTextBoxDescription(I) = TDesc

    End Sub

    Private Sub AddMyEdits()
        '//////////////////////////////////
        Dim I As Int32
        For I = 0 To 50
            ' Tops step by only 2 pixels (25, 27, 29...), so the 20-high boxes overlap; the
            ' focused one is raised in TextBox_GotFocus, and ON_NeedDescription matches boxes by
            ' Top.
            AddOneLabelTextBox(I, 10, 50, 25 + (I * 2), 250, "Label:" & (I + 1).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Focuses the box found for the starting field, or box 1, and falls back to the first enabled
    ''' box if that one did not take focus.
    ''' </summary>
    Private Sub InitFocus()
        '//////////////////////////
        Dim T As Controls.TextBox

        If (FocusFieldIndexNumber = 0) Then
            T = arTextBox(1)
        Else
            T = arTextBox(FocusFieldIndexNumber)
        End If

        Try
            T.Focus()
        Catch Ex As Exception

        End Try

        ' The scan starts at index 0, which stays disabled, so it settles on the first enabled
        ' display line; if no box is enabled, focus stays where it was.
        Try
            'If control is not active then try another control
            If Not T.Focused Then
                'If there is anybody that is active then put focus on it
                Dim I As Int32
                I = 0
                Do While I <= 50
                    T = arTextBox(I)
                    If T.Enabled Then
                        T.Focus()
                        Exit Do
                    End If
                    I += 1
                Loop
            End If
        Catch Ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Setting it while the form is active redraws every line at once; otherwise the list waits for
    ''' Init_frmEditContact.
    ''' </summary>
    Public Property TheDisplay() As String
        '//////////////////////////////////////
        Get
            '//////////////////////////////////////
            TheDisplay = iTheDisplay
        End Get
        Set(ByVal Val As String)
            '//////////////////////////////////////
            Dim boContactChanged As Boolean
            Dim X As Boolean

            X = False
            boContactChanged = False
            iTheDisplay = Val
            ' The result flags from this redisplay are thrown away.
            If Active Then
                'If me was running then switch servers
                DoByString("D", iTheDisplay, X, boContactChanged)
            End If

        End Set
    End Property

    Public WriteOnly Property StartingFieldCodeNumber() As Integer
        '//////////////////////////////////////
        Set(ByVal Val As Integer)
            '//////////////////////////////////////
            iStartingFieldCodeNumber = Val
        End Set
    End Property

    ''' <summary>
    ''' Maps line number L straight to box L and its description before handing off to DoOneLine.
    ''' </summary>
    Private Sub DoLine(ByVal A As String, ByVal L As Integer, ByVal F As Integer, ByRef M As Boolean, ByRef boValChanged As Boolean)
        '/////////////////////////////////////////////////////////////////////////////////////////////////
        'L is the line to do (1 to n)
        'F is the field to do (1 to n) or (0 if none)
        Dim T As Controls.TextBox

        T = arTextBox(L)
        DoOneLine(A, L, arTextBoxDescription(L), T, F, M, boValChanged)
    End Sub

    ''' <summary>
    ''' Runs action A on one box: "D" loads field F into it, "S" writes it back if the user changed
    ''' it, and "C" does nothing. Any exception ends work on this line only, and DoByString goes on
    ''' to the next line.
    ''' </summary>
    Private Sub DoOneLine(ByVal A As String, ByVal LineIndex As Integer, ByRef TextBoxDescriptionPara As clsTextBoxDescription, ByVal T As Controls.TextBox, ByVal F As Integer, ByRef M As Boolean, ByRef boValChanged As Boolean)
        '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        'F is the field to do (1 to n) or 0 if none   
        Dim S As String
        Dim S1 As String
        Dim S2 As String

        Dim Doit As Boolean

        Try

            S = ""

            Select Case A
                Case "D"    'Display
                    ' A line with no field (F = 0) is shown but disabled, so it can't be edited or
                    ' given focus.
                    If F = 0 Then
                        T.Enabled = False
                    Else
                        T.Enabled = True
                    End If

                    ' The field code name is stored on the line so that a later save writes to the
                    ' same field.
                    TextBoxDescriptionPara.Ori = FieldCode(F)

                    S1 = Get_LocalisedFieldNameShort(F)
                    TextBoxDescriptionPara.DescriptionBraille = S1
                    S2 = Get_LocalisedFieldNameLong(F)
                    TextBoxDescriptionPara.DescriptionSpeech = S2

                    Select Case Mode
                        ' Keeps the loaded name, company and FileAs values so the save pass can
                        ' tell whether they really changed.
                        Case "EDT"
                            RaiseEvent GetContactField(TextBoxDescriptionPara.Ori, S)
                            T.Text = S
                            If (TextBoxDescriptionPara.Ori = "LastName") Then
                                m_strLastNameOld = S
                            End If
                            If (TextBoxDescriptionPara.Ori = "FirstName") Then
                                m_strFirstNameOld = S
                            End If
                            If (TextBoxDescriptionPara.Ori = "CompanyName") Then
                                m_strCompanyOld = S
                            End If
                            If (TextBoxDescriptionPara.Ori = "FileAs") Then
                                m_strFileAsOld = S
                            End If
                        ' A new contact starts blank and fetches nothing from the owner.
                        Case "NEW"
                            T.Text = ""
                        Case "SHOW"
                            RaiseEvent GetContactField(TextBoxDescriptionPara.Ori, S)
                            T.Text = S
                        Case Else
                            RaiseEvent GetContactField(TextBoxDescriptionPara.Ori, S)
                            T.Text = S
                    End Select

                    ' Setting Text above fires TextChanged, which marks the box modified; clearing
                    ' it here means only user edits count on save.
                    T.Modified = False
                    ' Records which line holds the starting field; field 0 is skipped, so the
                    ' starting code 0 matches no line and the index stays 1.
                    If F = FocusFieldCodeNumber Then
                        If F <> 0 Then
                            FocusFieldIndexNumber = LineIndex
                        End If
                    End If

                Case "S" 'Save
                    'Only update if changed
                    If T.Modified = True Then
                        Doit = True
                        M = True
                        S = T.Text
                        TextBoxDescriptionPara.Ori = FieldCode(F)

                        ' A box can be modified yet end with its old text; the flags are set only
                        ' when the text truly differs from the loaded value.
                        If (TextBoxDescriptionPara.Ori = "LastName") Then
                            If (m_strLastNameOld <> S) Then
                                m_boLastNameOrFirstNameOrCompanyChanged = True
                            End If
                        End If
                        If (TextBoxDescriptionPara.Ori = "FirstName") Then
                            If (m_strFirstNameOld <> S) Then
                                m_boLastNameOrFirstNameOrCompanyChanged = True
                            End If
                        End If
                        If (TextBoxDescriptionPara.Ori = "CompanyName") Then
                            If (m_strCompanyOld <> S) Then
                                m_boLastNameOrFirstNameOrCompanyChanged = True
                            End If
                        End If
                        If (TextBoxDescriptionPara.Ori = "FileAs") Then
                            If (m_strFileAsOld <> S) Then
                                m_boFileAsChanged = True
                            End If
                        End If

                        If Doit Then
                            ' boValChanged comes back from the handler and becomes B in
                            ' DoByString.
                            RaiseEvent PutContactField(TextBoxDescriptionPara.Ori, S, boValChanged)
                        End If
                    End If

                Case "C" 'CustomName 

            End Select
        Catch Ex As Exception

        End Try

    End Sub

    Private Sub DoByString(ByVal A As String, ByVal S As String, ByRef M As Boolean, ByRef boContactChanged As Boolean)
        '//////////////////////////////////////////////////////////////////////
        'A is the action
        'S is the a string with field codes
        'M is used to inform caller if changes were saved
        Dim B As Boolean
        B = False
        ' Cleared first, so the result covers only this pass.
        boContactChanged = False

        Dim LineNoteNumber As Integer
        Dim FieldNumber As Integer

        Dim FieldCodeString As String

        'S string has the form "FieldCode1,FieldCode2,...FieldCode7"               
        '1 to 7 are field code numbers
        'so we need to seperate the string "S" into seperate Field codes in the correct order
        'then extract the number from the string which is the FieldNote
        LineNoteNumber = 1
        'trim the first field from S and process it
        Do
            'Get one token from the list of commaseperated fieldnotes
            FieldCodeString = FirstToken(S, ",")
            ' A token that is empty or not a number is handled as field 0, which disables the line
            ' in display mode.
            If FieldCodeString.Length > 0 Then
                'Convert token into an integer field code
                Try
                    FieldNumber = CInt(FieldCodeString)
                    B = False
                    'extract the number and send to one line
                    'L=1 means the first line, L=2 means the second....
                    DoLine(A, LineNoteNumber, FieldNumber, M, B)
                Catch Ex As Exception
                    ' A token that CInt can't convert falls back to field 0 instead of stopping
                    ' the pass.
                    B = False
                    DoLine(A, LineNoteNumber, 0, M, B)

                End Try
            Else
                B = False
                DoLine(A, LineNoteNumber, 0, M, B)
            End If
            ' B is reset before each line, so one changed field sets the contact flag and no later
            ' line clears it.
            If B Then
                boContactChanged = True
            End If
            LineNoteNumber = LineNoteNumber + 1

            If LineNoteNumber = 51 Then Exit Do
        Loop

    End Sub

    Public Sub Init_frmEditContact()
        '//////////////////////////////////
        Dim boValChanged As Boolean
        boValChanged = False

        'The vertical focus field must be set before mode is set
        FocusFieldIndexNumber = 1
        ' Focus values must be set before the display pass, because DoOneLine compares each field
        ' with FocusFieldCodeNumber.
        FocusFieldCodeNumber = iStartingFieldCodeNumber
        ' Consumed here, so the next open has no starting field unless the owner sets one again.
        iStartingFieldCodeNumber = 0

        ' Each mode enables its own buttons and makes its main button the reader's default, with
        ' Cancel as the cancel button in every mode.
        Select Case Mode
            Case "EDT"
                ButtonOK.Enabled = True
                ButtonCancel.Enabled = True
                ButtonAdd.Enabled = False
                ButtonClose.Enabled = False
                ButtonDelete.Enabled = True
                With FormReader
                    .SetDefaultButton(ButtonOK)
                    .SetCancelButton(ButtonCancel)

                End With

            Case "NEW"
                ButtonOK.Enabled = False
                ButtonCancel.Enabled = True
                ButtonAdd.Enabled = True
                ButtonClose.Enabled = False
                ButtonDelete.Enabled = False
                With FormReader
                    .SetDefaultButton(ButtonAdd)
                    .SetCancelButton(ButtonCancel)

                End With

            Case "SHOW"
                ButtonOK.Enabled = False
                ButtonCancel.Enabled = True
                ButtonAdd.Enabled = False
                ButtonClose.Enabled = True
                ButtonDelete.Enabled = True
                With FormReader
                    .SetDefaultButton(ButtonClose)
                    .SetCancelButton(ButtonCancel)

                End With

            ' Modes other than the three named ones get the same buttons as "EDT".
            Case Else
                ButtonOK.Enabled = True
                ButtonCancel.Enabled = True
                ButtonAdd.Enabled = False
                ButtonClose.Enabled = False
                ButtonDelete.Enabled = True
                With FormReader
                    .SetDefaultButton(ButtonOK)
                    .SetCancelButton(ButtonCancel)

                End With

        End Select

        ' The old values and flags are cleared before the display pass, which sets them again in
        ' "EDT" mode.
        m_strLastNameOld = ""
        m_strFirstNameOld = ""
        m_strCompanyOld = ""
        m_strFileAsOld = ""
        m_boFileAsChanged = False
        m_boLastNameOrFirstNameOrCompanyChanged = False
        m_boContactChanged = False

        ' An empty list falls back to a fixed two-field list; the assignment goes through the
        ' setter, which redisplays at once if the form is already active.
        If (TheDisplay = "") Then
            TheDisplay = "23,33"
        End If

        ' Fills every line from the owner's data; the result flags are not needed when only
        ' displaying.
        DoByString("D", iTheDisplay, boValChanged, m_boContactChanged)

        Me.Focus()

        InitFocus()

        ' Set last, so that TheDisplay changes made during setup don't trigger a redisplay.
        Active = True

    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        '///////////////////////////////////////////////////////////
        Active = True
    End Sub

    ''' <summary>
    ''' Saves according to Mode and then always raises Done; errors from the save handlers are shown
    ''' in the window title instead of being raised.
    ''' </summary>
    Private Sub OkAndDone()
        '//////////////////////
        Dim boValChanged As Boolean
        boValChanged = False

        Select Case Mode
            ' EventUpdateContact is raised only if some box was edited; SetCurrentContact is
            ' raised either way.
            Case "EDT"
                'Save the line
                DoByString("S", TheDisplay, boValChanged, m_boContactChanged)

                If boValChanged Then
                    Try
                        'Save current item
                        RaiseEvent EventUpdateContact(m_boFileAsChanged, m_boLastNameOrFirstNameOrCompanyChanged, False, m_boContactChanged)
                    Catch Ex As Exception
                        Me.Text = "Err: " & Ex.Message
                    End Try
                End If
                RaiseEvent SetCurrentContact()
            ' AddNewContact and PreDoneNew are raised before any field is written, so their
            ' handlers run before every PutContactField call.
            Case "NEW"
                Try
                    'Save current item
                    RaiseEvent AddNewContact()
                    RaiseEvent PreDoneNew()

                    ' Writes only the boxes the user typed in, then reports the update with
                    ' boNewContact True.
                    DoByString("S", TheDisplay, boValChanged, m_boContactChanged)
                    RaiseEvent EventUpdateContact(m_boFileAsChanged, m_boLastNameOrFirstNameOrCompanyChanged, True, m_boContactChanged)

                Catch Ex As Exception
                    Me.Text = "Err: " & Ex.Message
                End Try

            Case "SHOW"
                'Don't need to do anything here
        End Select
        ' Raised in every mode, including "SHOW", where nothing is saved.
        RaiseEvent Done()


    End Sub

    ''' <summary>
    ''' Raises the delete request and then Done; this form removes no data itself.
    ''' </summary>
    Private Sub DeleteAndDone()
        '//////////////////////
        RaiseEvent DeleteContact()

        RaiseEvent Done()

    End Sub

    ''' <summary>
    ''' Raises the box above the ones it overlaps and selects its text, so typing replaces the text.
    ''' </summary>
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        '//////////////////////////////////////////////////////////////////////
        Dim T As Controls.TextBox
        T = CType(sender, Controls.TextBox)
        T.BringToFront()
        T.SelectAll()
        T = Nothing
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '//////////////////////////////////////////////////////////////////////
        Dim T As Controls.TextBox
        T = CType(sender, Controls.TextBox)
        ' Marks the box for the save pass; this also fires when code sets Text, which is why
        ' DoOneLine clears the flag after loading.
        T.Modified = True
        'Make sure the form Reader knows this textbox was modified
        T = Nothing
    End Sub

    ''' <summary>
    ''' Stops TheDisplay changes from redrawing while the form is in the background; Activated sets
    ''' it back to True.
    ''' </summary>
    Private Sub OnMyDeactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        '////////////////////////////////////////////////////////////////////////////
        Active = False

    End Sub

    ''' <summary>
    ''' Every command raises Done before the form hides; "Cancel" and "Close" save nothing.
    ''' </summary>
    Private Sub DoCommand(ByVal Cmd As String)
        '////////////////////////////////////
        Select Case Cmd
            Case "Cancel"
                RaiseEvent Done()
                Me.Hide()
            Case "Close"
                RaiseEvent Done()
                Me.Hide()
            Case "Delete"
                DeleteAndDone()
                Me.Hide()
            Case "ADD"
                OkAndDone()
                Me.Hide()
            Case "OK"
                OkAndDone()
                Me.Hide()
        End Select

    End Sub

    ''' <summary>
    ''' Finds the box whose Top matches the control and gives the reader that line's braille and
    ''' speech text; this works because the 2-pixel steps give each box its own Top.
    ''' </summary>
    Private Sub FormReader_ON_NeedDescription(ByVal C As Pronto.FormReader.clsControl) Handles FormReader.ON_NeedDescription
        '//////////////////////////////////////////////////////////////////////////////////
        Dim i As Integer

        Dim Y As Integer

        ' If no box has that Top, the descriptions are left unchanged.
        Y = C.C.Top
        For i = 0 To 50
            If Y = arTextBox(i).Top Then
                C.BRLDescription = arTextBoxDescription(i).DescriptionBraille
                C.SPCDescription = arTextBoxDescription(i).DescriptionSpeech
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Per-box record that DoOneLine fills during display and the reader reads through
    ''' ON_NeedDescription.
    ''' </summary>
    Private Class clsTextBoxDescription
        '///////////////////////////////////////
        'This class is used to store various attributes about textboxes on this form

        Public DescriptionBraille As String     'Braille description of the content of the textbox 
        Public DescriptionSpeech As String      'Speech description of the content of the Textbox 
        ''' <summary>
        ''' Field code name of the line, from FieldCode(F), used as the key in the Get and Put
        ''' contact field events.
        ''' </summary>
        Public Ori As String

    End Class

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        DoCommand("OK")
    End Sub

    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        DoCommand("ADD")
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        DoCommand("Delete")
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        DoCommand("Close")
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        DoCommand("Cancel")
    End Sub

End Class 'frmEditContact
