' A name-entry control that keeps one text box for a whole name alongside separate title, first,
' middle and last parts, and converts between them in both directions. FillName joins the stored
' parts into the text box, and the private Execute overload splits typed text back into parts
' using spaces, dots and a few surname prefixes. The public Execute passes that split to a modal
' frmName dialog, whose Modified event copies the confirmed parts back in. m_NameChanged records
' whether the text box holds edits that have not been split yet. An optional external-lookup
' button raises ExternalLookup with the first name, last name and, when configured, a date of
' birth.
Imports System.ComponentModel
Public Class TortenixName


    ''' <summary>
    ''' Set by every txtName edit and cleared by FillName; Leave and the lookup button re-split the
    ''' text only while it is True.
    ''' </summary>
    Private m_NameChanged As Boolean
    Private m_Title, m_FirstName, m_MiddleName, m_LastName As String
    Private m_Individual As Boolean
    Private m_UseTitle As Boolean
    Private m_UseExternalLookup As Boolean
    Private m_PupilDOBRequiredForExternalLookup As Boolean
    Private m_AllowSwitch As Boolean
    ''' <summary>
    ''' Replaced by a new dialog on each public Execute call, so its events always come from the
    ''' dialog currently shown.
    ''' </summary>
    Private WithEvents nameForm As frmName
    ''' <summary>
    ''' Raised after any text box edit and again after the dialog's parts are accepted.
    ''' </summary>
    Public Event Modified(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event ExternalLookup(ByVal FirstName As String, ByVal LastName As String, ByVal PupilDOB As Date)
    <DescriptionAttribute("Allow switch between Individual or Organisation")> _
<CategoryAttribute("Options")> _
<DefaultValueAttribute(True)> _
    Public Property AllowSwitch() As Boolean
        Get
            Return m_AllowSwitch
        End Get
        Set(ByVal value As Boolean)
            m_AllowSwitch = value

            If m_AllowSwitch = True Then
            Else
            End If
        End Set

    End Property
    <DescriptionAttribute("Set as Individual or Organisation")> _
    <CategoryAttribute("Options")> _
    <DefaultValueAttribute(True)> _
    Public Property Individual() As Boolean
        Get
            Return m_Individual
        End Get
        Set(ByVal value As Boolean)
            m_Individual = value
            ' Only the dialog button depends on this; Text and Leave also read the flag to decide
            ' whether the parts are used.
            If m_Individual = True Then
                btnName.Visible = True
            Else
                btnName.Visible = False
            End If
        End Set
    End Property
    <DescriptionAttribute("Set if persons Title is to be included")> _
    <CategoryAttribute("Options")> _
    Public Property UseTitle() As Boolean
        Get
            Return m_UseTitle
        End Get
        Set(ByVal value As Boolean)
            m_UseTitle = value
        End Set
    End Property
    <DescriptionAttribute("Set if external lookup is required")> _
    <CategoryAttribute("Options")> _
    Public Property UseExternalLookup() As Boolean
        Get
            Return m_UseExternalLookup
        End Get
        Set(ByVal value As Boolean)
            m_UseExternalLookup = value
            ' Lays out the control for the three lookup modes: lookup with a date of birth is 416
            ' wide with the button at 387, lookup without one is 275 with the button at 250, and
            ' no lookup is 250 with the button hidden.
            If m_UseExternalLookup = True Then
                If m_PupilDOBRequiredForExternalLookup = True Then
                    btnExternalLookup.Visible = True
                    Me.Width = 416
                    btnExternalLookup.Left = 387
                    lblDOB.Visible = True
                    dtpDOB.Visible = True
                Else
                    btnExternalLookup.Visible = True
                    Me.Width = 275
                    btnExternalLookup.Left = 250
                    lblDOB.Visible = False
                    dtpDOB.Visible = False
                End If
            Else
                Me.Width = 250
                btnExternalLookup.Visible = False
            End If
        End Set
    End Property
    <DescriptionAttribute("Set if pupil DOB is required for external lookup")> _
    <CategoryAttribute("Options")> _
    Public Property PupilDOBRequiredForExternalLookup() As Boolean
        Get
            Return m_PupilDOBRequiredForExternalLookup
        End Get
        Set(ByVal value As Boolean)
            m_PupilDOBRequiredForExternalLookup = value
            ' Repeats the UseExternalLookup layout so the two options give the same result
            ' whichever one the designer sets last.
            If m_UseExternalLookup = True Then
                If m_PupilDOBRequiredForExternalLookup = True Then
                    btnExternalLookup.Visible = True
                    Me.Width = 416
                    btnExternalLookup.Left = 387
                    lblDOB.Visible = True
                    dtpDOB.Visible = True
                Else
                    btnExternalLookup.Visible = True
                    Me.Width = 275
                    btnExternalLookup.Left = 250
                    lblDOB.Visible = False
                    dtpDOB.Visible = False
                End If
            Else
                Me.Width = 250
                btnExternalLookup.Visible = False
            End If

        End Set
    End Property
    <Browsable(False)> _
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property FirstName() As String
        Get
            Return m_FirstName
        End Get
        Set(ByVal value As String)
            m_FirstName = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property MiddleName() As String
        Get
            Return m_MiddleName
        End Get
        Set(ByVal value As String)
            m_MiddleName = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property LastName() As String
        Get
            Return m_LastName
        End Get
        Set(ByVal value As String)
            m_LastName = value
        End Set
    End Property
    Public Overrides Property Text() As String
        Get
            ' Individuals are rebuilt from the stored parts rather than read from the box, so
            ' edits that have not been split yet do not appear; for example, a title of "Dr" is
            ' left out unless UseTitle is on.
            If Individual = True Then
                Dim myTxt As String = ""
                If UseTitle = True AndAlso Title <> "" Then
                    myTxt = myTxt & Title & " "
                End If
                If FirstName <> "" Then
                    myTxt = myTxt & FirstName & " "
                End If
                If MiddleName <> "" Then
                    myTxt = myTxt & MiddleName & " "
                End If
                myTxt = myTxt & LastName
                Return myTxt
            Else
                Return txtName.Text
            End If
        End Get
        Set(ByVal value As String)
            ' Writes only the box; the stored parts stay unchanged until the text is split on
            ' Leave, by the dialog or by the lookup.
            txtName.Text = value
        End Set
    End Property
    Private Sub btnName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnName.Click
        Execute(True)
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        m_NameChanged = True
        RaiseEvent Modified(Me, New System.EventArgs)
    End Sub
    Private Sub me_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' The dialog opens on focus loss only for individuals with unsplit edits, and
        ' Execute(False) still shows it only if the split produced some part.
        If m_NameChanged = True Then
            If Individual = True Then
                Execute(False)
            End If
        End If
    End Sub

    Private Sub nameForm_Modified(ByVal sender As Object, ByVal e As EventArgs) Handles nameForm.Modified
        ' Takes the confirmed values straight from the dialog controls, then rebuilds the box text
        ' from them.
        m_Title = nameForm.cbxTitle.Text
        m_FirstName = nameForm.txtFirstName.Text
        m_MiddleName = nameForm.txtMiddleName.Text
        m_LastName = nameForm.txtLastName.Text
        FillName()
        nameForm.Close()
        RaiseEvent Modified(Me, New System.EventArgs)
    End Sub
    Private Sub nameForm_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles nameForm.Cancel
        nameForm.Close()
    End Sub
    Private Sub FillName()
        Dim NewName As String
        ' Parts are joined with single spaces and empty ones are skipped, so a missing middle name
        ' leaves no double space; the title is used only when UseTitle is on.
        If m_UseTitle = True Then
            NewName = m_Title
        Else
            NewName = ""
        End If
        If m_FirstName <> "" Then
            If NewName = "" Then
                NewName = m_FirstName
            Else
                NewName = NewName & " " & m_FirstName
            End If
        End If
        If m_MiddleName <> "" Then
            If NewName = "" Then
                NewName = m_MiddleName
            Else
                NewName = NewName & " " & m_MiddleName
            End If
        End If
        If m_LastName <> "" Then
            If NewName = "" Then
                NewName = m_LastName
            Else
                NewName = NewName & " " & m_LastName
            End If

        End If
        ' Assigning the box fires txtName_TextChanged when the text differs, which sets
        ' m_NameChanged; the reset on the next line must come after this so the composed name is
        ' not treated as a user edit.
        txtName.Text = NewName
        m_NameChanged = False
    End Sub


    Public Sub New()
        m_NameChanged = False
        m_Individual = True
        m_UseTitle = False
        m_UseExternalLookup = False
        m_PupilDOBRequiredForExternalLookup = False
        m_AllowSwitch = False

        InitializeComponent()
        ' Starts the date-of-birth picker ten years before today's date.
        dtpDOB.Value = Now.Date.AddYears(-10)
        Me.BackColor = Color.Transparent


    End Sub
    Public Sub Execute(ByVal ForceDialog As Boolean)
        ' Splits the current box text into locals, then either pre-fills and shows the dialog or
        ' clears the stored parts when nothing could be split.
        Dim myTitle, myFirstName, myMiddleName, myLastName As String
        nameForm = New frmName
        nameForm.UseTitle = m_UseTitle
        myTitle = ""
        myFirstName = ""
        myMiddleName = ""
        myLastName = ""
        Execute(myTitle, myFirstName, myMiddleName, myLastName)
        If myTitle <> "" OrElse myFirstName <> "" OrElse myMiddleName <> "" OrElse myLastName <> "" Then
            nameForm.cbxTitle.Text = myTitle
            nameForm.txtFirstName.Text = myFirstName
            nameForm.txtMiddleName.Text = myMiddleName
            nameForm.txtLastName.Text = myLastName
            ' Tells the dialog whether the box held unsplit edits when it was opened.
            nameForm.NameChanged = m_NameChanged
            nameForm.ShowDialog()
        Else
            ' An empty or blank box clears every stored part, and the dialog opens empty only when
            ' ForceDialog is True.
            m_Title = ""
            m_FirstName = ""
            m_MiddleName = ""
            m_LastName = ""
            If ForceDialog = True Then
                nameForm.ShowDialog()
            End If
        End If
        nameForm.Dispose()
    End Sub
    Public Sub ExecuteForceNameChange(ByVal ForceDialog As Boolean)
        ' Marks the text as changed so the dialog is told the name was edited even if it was not.
        m_NameChanged = True
        Execute(ForceDialog)
    End Sub


    Public Sub Populate(ByVal ContactName As String)
        ' A single string is treated as the last name only, with no title, first or middle name.
        Populate("", "", "", ContactName)
    End Sub
    Public Sub Populate(ByVal FirstName As String, ByVal MiddleName As String, ByVal LastName As String)
        Populate("", FirstName, MiddleName, LastName)
    End Sub
    Public Sub Populate(ByVal Title As String, ByVal FirstName As String, ByVal MiddleName As String, ByVal LastName As String)
        m_Title = Title
        m_FirstName = FirstName
        m_MiddleName = MiddleName
        m_LastName = LastName
        btnExternalLookup.Visible = m_UseExternalLookup


        ' Rebuilding through FillName also clears m_NameChanged, so populated names are not split
        ' again on Leave.
        FillName()
    End Sub
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.CreateControl()

        ' The control's height is held at 22 here and on every resize, so only its width can vary.
        Me.Height = 22
    End Sub
    ''' <summary>
    ''' Results go to the ByRef arguments and are cleared first; the stored fields change only when
    ''' callers pass the properties themselves.
    ''' </summary>
    Private Sub Execute(ByRef Title As String, ByRef FirstName As String, ByRef MiddleName As String, ByRef LastName As String)
        Title = ""
        FirstName = ""
        MiddleName = ""
        LastName = ""
        Dim NameWord As Integer
        Dim LetterCounter As Integer
        Dim StartPoint As Integer
        Dim myName As String = txtName.Text
        Dim myWord As String
        If myName <> "" Then
            myName = LTrim(myName)
            If m_UseTitle = True Then
                LetterCounter = 1
                NameWord = 2
                StartPoint = 1
                ' The exact-case prefix "Mr & Mrs" becomes the title, and the scan starts at
                ' character 10, just after that prefix and its following space.
                If Mid(myName, 1, 8) = "Mr & Mrs" Then
                    Title = "Mr & Mrs"
                    NameWord = 2
                    LetterCounter = 10

                    StartPoint = 10
                End If
                ' The loop runs one character past the end against the text with a space added, so
                ' the final word is flushed like the others.
                For LetterCounter = LetterCounter To Len(myName) + 1
                    ' A word ends at a dot, or at a space unless the space comes right after "
                    ' van" or " de" (any case), which keeps "john van dyke" as "john" plus "van
                    ' dyke"; the "Van" prefix is at least four characters back, so a leading "van"
                    ' is not joined.
                    If (Mid(myName & " ", LetterCounter, 1) = " " And UCase(Mid(myName, IIf(LetterCounter > 4, LetterCounter - 4, 1), 4)) <> " VAN" And UCase(Mid(myName, IIf(LetterCounter > 3, LetterCounter - 3, 1), 3)) <> " DE") Or Mid(myName & " ", LetterCounter, 1) = "." Then
                        myWord = Mid(myName, StartPoint, LetterCounter - StartPoint)
                        ' Each word gets an uppercase first letter and lowercase rest, for example
                        ' "sMITH" becomes "Smith".
                        myWord = StrConv(Strings.Left(myWord, 1), vbUpperCase) & StrConv(Mid(myWord, 2), vbLowerCase)
                        myWord = LTrim(myWord)
                        Select Case myWord
                            ' A recognised title word can appear anywhere; it sets Title and moves
                            ' the next name word back to the first-name slot.
                            Case "Mr", "Mrs", "Ms", "Miss", "Dr", "Rev", "Mx", "Prof", "Sr"
                                Title = myWord
                                NameWord = 2
                            ' Empty words, such as the one after "Dr." followed by a space, are
                            ' ignored.
                            Case ""

                            Case Else
                                Select Case NameWord
                                    Case 2
                                        FirstName = myWord
                                    Case 3
                                        MiddleName = myWord
                                    Case 4
                                        LastName = myWord
                                    Case Else
                                        LastName = myWord
                                End Select
                                NameWord = NameWord + 1
                        End Select
                        StartPoint = LetterCounter + 1
                    End If
                Next
                ' Word slots start at 2 here, so 3 means a single name word, which is moved to
                ' LastName, and 4 means two words, where the second becomes LastName. With four or
                ' more words, each later word replaces LastName.
                Select Case NameWord
                    Case 3
                        LastName = FirstName
                        FirstName = ""
                    Case 4
                        LastName = MiddleName
                        MiddleName = ""
                End Select

            Else
                StartPoint = 1
                NameWord = 1
                ' Without titles every word is a name word starting at slot 1, so "Mr" is treated
                ' as an ordinary name.
                For LetterCounter = 1 To Len(myName) + 1
                    If (Mid(myName & " ", LetterCounter, 1) = " " And UCase(Mid(myName, IIf(LetterCounter > 4, LetterCounter - 4, 1), 4)) <> " VAN" And UCase(Mid(myName, IIf(LetterCounter > 3, LetterCounter - 3, 1), 3)) <> " DE") Or Mid(myName & " ", LetterCounter, 1) = "." Then
                        myWord = Mid(myName, StartPoint, LetterCounter - StartPoint)
                        myWord = StrConv(Strings.Left(myWord, 1), vbUpperCase) & StrConv(Mid(myWord, 2), vbLowerCase)
                        While Strings.Left(myWord, 1) = " "
                            myWord = Mid(myWord, 2)
                        End While
                        If myWord <> "" Then
                            Select Case NameWord
                                Case 1
                                    FirstName = myWord
                                Case 2
                                    MiddleName = myWord
                                Case 3
                                    LastName = myWord
                                Case Else
                                    LastName = myWord
                            End Select
                            NameWord = NameWord + 1
                        End If
                        StartPoint = LetterCounter + 1
                    End If
                Next
                ' Same shift as the titled branch, one lower: one word becomes LastName only, and
                ' two words become first and last names.
                Select Case NameWord
                    Case 2
                        LastName = FirstName
                        FirstName = ""
                    Case 3
                        LastName = MiddleName
                        MiddleName = ""
                End Select

            End If
            If Strings.Left(LastName, 2) = "Mc" Then
                ' Re-capitalises the letter after the prefix that the earlier lowercasing removed,
                ' for example "mcdonald" becomes "Mcdonald" and then "McDonald", and "o'brien"
                ' becomes "O'Brien".
                LastName = "Mc" & UCase(Mid(LastName, 3, 1)) & Mid(LastName, 4)
            End If
            If Strings.Left(LastName, 2) = "O'" Then
                LastName = "O'" & UCase(Mid(LastName, 3, 1)) & Mid(LastName, 4)
            End If
            If Strings.Left(LastName, 4) = "Van " Then
                ' Joined "van" or "de" surnames get their second word capitalised, so "Van dyke"
                ' becomes "Van Dyke".
                LastName = Strings.Left(LastName, 4) & UCase(Mid(LastName, 5, 1)) & Mid(LastName, 6)
            End If
            If Strings.Left(LastName, 3) = "De " Then
                LastName = Strings.Left(LastName, 3) & UCase(Mid(LastName, 4, 1)) & Mid(LastName, 5)
            End If


            ' Capitalises the letter after the first hyphen, for example "Smith-jones" (i=5)
            ' becomes "Smith-Jones". Without a hyphen, i is -1, and the same expression just
            ' uppercases the first letter.
            If LastName.LastIndexOf("-") <> 0 Then
                Dim i As Integer = LastName.IndexOf("-")
                LastName = Mid(LastName, 1, i + 1) & Mid(LastName, i + 2, 1).ToUpper & Mid(LastName, i + 3)
            End If
            If FirstName.LastIndexOf("-") <> 0 Then
                Dim i As Integer = FirstName.IndexOf("-")
                FirstName = Mid(FirstName, 1, i + 1) & Mid(FirstName, i + 2, 1).ToUpper & Mid(FirstName, i + 3)
            End If

        End If
    End Sub
    Private Sub TortenixName_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Height = 22
    End Sub


    Private Sub btnExternalLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExternalLookup.Click
        Dim myPupilDOB As Date = Nothing
        If m_PupilDOBRequiredForExternalLookup = True Then
            ' When the DOB is not required, myPupilDOB keeps the default Date value passed through
            ' to the event.
            If dtpDOB.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("You must enter the pupil's date of birth.", "External lookup")
                Exit Sub
            Else
                myPupilDOB = dtpDOB.Value
            End If
        End If
        If m_NameChanged = True Then
            ' Passing the properties ByRef makes VB write the split results back through their
            ' setters, so the stored parts are updated; m_NameChanged stays True.
            Execute(Title, FirstName, MiddleName, LastName)
        End If
        ' A lookup needs at least a first or last name; the title and middle name are never sent.
        If LastName = "" AndAlso FirstName = "" Then
            CoreFunctions.ShowErrorMessage("Please enter a name to execute an external lookup", "External lookup")
            Exit Sub
        End If
        RaiseEvent ExternalLookup(FirstName, LastName, myPupilDOB)
    End Sub

    Public Sub SetDOBValue(ByVal DOB As Date)
        dtpDOB.Value = DOB
    End Sub

End Class
