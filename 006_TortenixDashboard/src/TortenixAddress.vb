' A user control that keeps an address as six separate fields and shows them joined as multiline
' text in txtAddress. The user can edit in two ways: through the frmAddress dialog, or by typing
' free text, which is parsed back into fields when focus leaves the box. Populate must be called
' first, because it sets IsInitialised; Execute requires that flag, and so does the Country
' fallback. When the dialog raises Modified, its fields are copied back, checked for length,
' joined again by FillAddress, and Modified is raised to the host. Typed text that looks like a
' post code, or is under five characters, goes to the post code match dialog instead.
Imports Tortenix.CoreV4

Public Class TortenixAddress

    ''' <summary>
    ''' Raised when the address text changes, after an accepted dialog edit, and after a post code
    ''' match is chosen, so a host may get it more than once for one edit.
    ''' </summary>
    Public Event Modified(sender As Object, e As System.EventArgs)
    ''' <summary>
    ''' Set by any text change and cleared only by FillAddress. It decides whether leaving the box
    ''' does anything, and it is handed to each frmAddress that opens.
    ''' </summary>
    Private m_AddressChanged As Boolean = False 'True when the address text has been changed
    Private m_AddressLine1 As String
    Private m_AddressLine2 As String
    Private m_Town As String
    Private m_County As String
    Private m_Country As String
    Private m_PostCode As String

    ''' <summary>
    ''' Declared WithEvents so that the Modified and Cancel handlers below attach to it.
    ''' btnAddress_Click and Execute each replace it with a new form.
    ''' </summary>
    Private WithEvents AddressForm As frmAddress
    Private WithEvents frmPostCode As frmPostCodeMatches

    ''' <summary>
    ''' Set only by the two Populate overloads. Until then, Execute does nothing and Country returns
    ''' the raw stored value.
    ''' </summary>
    Private IsInitialised As Boolean = False

    ''' <summary>
    ''' All six properties are hidden from the designer grid. Their setters only store the value and
    ''' do not refresh txtAddress, which is rebuilt only by Populate and by an accepted dialog edit.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property AddressLine1() As String
        Get
            Return m_AddressLine1
        End Get
        Set(ByVal Value As String)
            m_AddressLine1 = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property AddressLine2() As String
        Get
            Return m_AddressLine2
        End Get
        Set(ByVal Value As String)
            m_AddressLine2 = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Town() As String
        Get
            Return m_Town
        End Get
        Set(ByVal Value As String)
            m_Town = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property County() As String
        Get
            Return m_County
        End Get
        Set(ByVal Value As String)
            m_County = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Country() As String
        Get
            ' An empty stored country falls back to the configured country, but only after
            ' Populate has run. Before that the empty string is returned as is.
            If m_Country = "" AndAlso IsInitialised Then
                Return curConfiguration.Country
            Else
                Return m_Country
            End If
        End Get
        Set(ByVal Value As String)
            m_Country = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property PostCode() As String
        Get
            Return m_PostCode
        End Get
        Set(ByVal Value As String)
            m_PostCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefills the dialog from the stored fields, using m_Country directly rather than the Country
    ''' fallback. While the dialog is modal, its edits come back through AddressForm_Modified.
    ''' </summary>
    Private Sub btnAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddress.Click
        AddressForm = New frmAddress
        With AddressForm
            .UseCountry = curConfiguration.UseCountryInAddress
            .AddressChanged = m_AddressChanged
            .cbxAddressLine1.Text = m_AddressLine1
            .cbxAddressLine2.Text = m_AddressLine2
            .cbxTown.Text = m_Town
            .txtCounty.Text = m_County
            .txtPostCode.Text = m_PostCode
            .txtCountry.Text = m_Country
        End With
        AddressForm.ShowDialog()
        AddressForm.Dispose()
    End Sub

    ''' <summary>
    ''' This also fires when FillAddress assigns the text, which is why FillAddress clears the flag
    ''' after that assignment and not before it.
    ''' </summary>
    Private Sub txtAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        m_AddressChanged = True
        RaiseEvent Modified(Me, New System.EventArgs)
    End Sub

    Private Sub txtAddress_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.Leave
        If m_AddressChanged Then
            ' Example: "M1 1AE" passes APostCode and "ab" is under five characters, so both go to
            ' the match dialog. "12 High Street" fails APostCode because '1' sorts before 'A', so
            ' Execute parses it.
            If APostCode(txtAddress.Text) = True Or Len(txtAddress.Text) < 5 Then
                DisplayPostCodeMatches(txtAddress.Text)
            Else
                Execute()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Invalid fields keep the dialog open after the error message. Only a valid set closes it,
    ''' rebuilds the text, and notifies the host.
    ''' </summary>
    Private Sub AddressForm_Modified(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddressForm.Modified
        m_AddressLine1 = AddressForm.cbxAddressLine1.Text
        m_AddressLine2 = AddressForm.cbxAddressLine2.Text
        m_Town = AddressForm.cbxTown.Text
        m_County = AddressForm.txtCounty.Text
        m_Country = AddressForm.txtCountry.Text
        m_PostCode = AddressForm.txtPostCode.Text
        If AddressLengthValidate() Then
            FillAddress()
            AddressForm.Close()
            RaiseEvent Modified(Me, New System.EventArgs)
        End If
    End Sub

    Private Sub AddressForm_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddressForm.Cancel
        AddressForm.Close()
    End Sub

    ''' <summary>
    ''' The fields are checked in order and only the first failure is reported. The limit is 50
    ''' characters for each text field and 9 for the post code, so "ABC123DEF4" fails on length 10.
    ''' </summary>
    Private Function AddressLengthValidate() As Boolean
        If m_AddressLine1.Length > 50 Then
            ShowErrorMessage("The First line of the address cannot be longer than 50 characters.", "Address")
            Return False
        ElseIf m_AddressLine2.Length > 50 Then
            ShowErrorMessage("The Second line of the address cannot be longer than 50 characters.", "Address")
            Return False
        ElseIf m_Town.Length > 50 Then
            ShowErrorMessage("The Town must cannot longer than 50 characters.", "Address")
            Return False
        ElseIf m_County.Length > 50 Then
            ShowErrorMessage("The County cannot be longer than 50 characters.", "Address")
            Return False
        ElseIf m_Country.Length > 50 Then
            ShowErrorMessage("The Country cannot be longer than 50 characters.", "Address")
            Return False
        ElseIf m_PostCode.Length > 9 Then
            ShowErrorMessage("The Post Code cannot be longer than 9 characters.", "Address")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Joins the non-empty fields with CRLF, leaving out blanks so no empty lines appear. Country
    ''' is included only when the configuration uses it. Example: "1 Main St", "", "Leeds", "", "LS1
    ''' 1AA" gives three lines.
    ''' </summary>
    Private Sub FillAddress()
        Dim strTemp As String = ""
        If m_AddressLine1 <> "" Then
            If strTemp = "" Then
                strTemp = m_AddressLine1
            Else
                strTemp = strTemp & " " & m_AddressLine1
            End If
        End If
        If m_AddressLine2 <> "" Then
            If strTemp = "" Then
                strTemp = m_AddressLine2
            Else
                strTemp = strTemp & vbCrLf & m_AddressLine2
            End If
        End If
        If m_Town <> "" Then
            If strTemp = "" Then
                strTemp = m_Town
            Else
                strTemp = strTemp & vbCrLf & m_Town
            End If
        End If
        If m_County <> "" Then
            If strTemp = "" Then
                strTemp = m_County
            Else
                strTemp = strTemp & vbCrLf & m_County
            End If
        End If
        If curConfiguration.UseCountryInAddress Then
            If m_Country <> "" Then
                If strTemp = "" Then
                    strTemp = m_Country
                Else
                    strTemp = strTemp & vbCrLf & m_Country
                End If
            End If
        End If

        If m_PostCode <> "" Then
            If strTemp = "" Then
                strTemp = m_PostCode
            Else
                strTemp = strTemp & vbCrLf & m_PostCode
            End If
        End If

        txtAddress.Text = strTemp
        ' This must come after the assignment above, because that assignment sets the flag again
        ' through txtAddress_TextChanged.
        m_AddressChanged = False
    End Sub

    ''' <summary>
    ''' A rough post code test that needs three things. The first character code must be at least
    ''' that of "A", which includes lowercase letters. There must be a space at position 3, 4 or 5,
    ''' or a length of at most 4. There must be a digit at position 2 or 3. "M1 1AE" passes, with a
    ''' space at 3 and a digit at 2. "Main St" fails because it has no digit at 2 or 3.
    ''' </summary>
    Private Function APostCode(ByVal AddressLine As String) As Boolean
        If Len(AddressLine) > 0 Then
            If Asc(AddressLine) >= Asc("A") And _
                (Mid(AddressLine, 3, 1) = " " Or Mid(AddressLine, 4, 1) = " " Or _
                Mid(AddressLine, 5, 1) = " " Or Len(AddressLine) <= 4) And _
                ((Mid(AddressLine, 2, 1) >= "0" And Mid(AddressLine, 2, 1) <= "9") Or _
                (Mid(AddressLine, 3, 1) >= "0" And Mid(AddressLine, 3, 1) <= "9")) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parses the free text into frmAddress fields line by line. It then reassigns fields on the
    ''' assumption that the last line may be a post code, and shows the dialog. Nothing is stored
    ''' until the dialog raises Modified.
    ''' </summary>
    Public Sub Execute()
        If IsInitialised Then
            Dim Startcounter As Integer = 1
            Dim LineCounter As Integer = 1
            Dim ChrCounter As Integer
            Dim strAddress As String
            Dim ALine As String


            AddressForm = New frmAddress
            AddressForm.UseCountry = curConfiguration.UseCountryInAddress

            ' Uppercases the first character and lowercases the rest. The post code is uppercased
            ' again near the end.
            strAddress = StrConv(Strings.Left(txtAddress.Text, 1), vbUpperCase) & _
                StrConv(Mid(txtAddress.Text, 2), vbLowerCase)
            If Len(strAddress) > 0 Then
                ' Strips trailing characters whose codes sort below "0", such as spaces, CR, LF,
                ' commas and full stops. For example, "Leeds.\r\n" becomes "Leeds".
                While Len(strAddress) > 0 AndAlso Asc(Mid(strAddress, Len(strAddress), 1)) < Asc("0")
                    strAddress = Strings.Left(strAddress, Len(strAddress) - 1)
                End While
            End If
            ' Uppercases the character after each space or LF so every word and line starts with a
            ' capital, as in "high street" to "High Street". The length never changes, so the
            ' fixed loop bound stays valid.
            For ChrCounter = 1 To Len(strAddress)
                If Mid(strAddress, ChrCounter, 1) = " " Or _
                    Asc(Mid(strAddress, ChrCounter, 1)) = 10 Then
                    strAddress = _
                        Strings.Left(strAddress, ChrCounter) & _
                        StrConv(Mid(strAddress, ChrCounter + 1, 1), vbUpperCase) & _
                        Mid(strAddress, ChrCounter + 2)
                End If
            Next
            ' A CR sentinel is appended so the last line also ends the loop. Startcounter jumps
            ' two characters past each CR, which assumes CRLF line breaks.
            For ChrCounter = 1 To Len(strAddress) + 1
                If Asc(Mid(strAddress + vbCr, ChrCounter, 1)) = 13 Then
                    ALine = Mid(strAddress, Startcounter, ChrCounter - Startcounter)
                    Select Case LineCounter
                        Case 1
                            AddressForm.cbxAddressLine1.Text = ALine
                            LineCounter = LineCounter + 1
                        Case 2
                            AddressForm.cbxAddressLine2.Text = ALine
                            LineCounter = LineCounter + 1
                        Case 3
                            AddressForm.cbxTown.Text = ALine
                            LineCounter = LineCounter + 1
                        Case 4
                            AddressForm.txtCounty.Text = ALine
                            LineCounter = LineCounter + 1
                        Case 5
                            If curConfiguration.UseCountryInAddress Then
                                AddressForm.txtCountry.Text = ALine
                            Else
                                AddressForm.txtPostCode.Text = ALine
                            End If
                            LineCounter = LineCounter + 1
                        ' Without country, LineCounter stays at 6, so every further line repeats
                        ' this shift. Town absorbs county, county takes the previous post code,
                        ' and the new line becomes the post code.
                        Case 6
                            If curConfiguration.UseCountryInAddress Then
                                AddressForm.txtPostCode.Text = ALine
                                LineCounter = LineCounter + 1
                            Else
                                'post code is overlapping county
                                'we take out the overlap
                                AddressForm.cbxTown.Text = AddressForm.cbxTown.Text & _
                                    ", " & AddressForm.txtCounty.Text
                                AddressForm.txtCounty.Text = AddressForm.txtPostCode.Text
                                AddressForm.txtPostCode.Text = ALine

                            End If
                        Case Else
                            AddressForm.cbxTown.Text = AddressForm.cbxTown.Text & _
                                ", " & AddressForm.txtCounty.Text
                            If curConfiguration.UseCountryInAddress Then
                                AddressForm.txtCounty.Text = AddressForm.txtCountry.Text
                                AddressForm.txtCountry.Text = AddressForm.txtPostCode.Text
                                AddressForm.txtPostCode.Text = ALine
                            Else
                                AddressForm.txtCounty.Text = AddressForm.txtPostCode.Text
                                AddressForm.txtPostCode.Text = ALine
                            End If
                    End Select
                    Startcounter = ChrCounter + 2
                End If
            Next
            ' After the loop, LineCounter is the number of lines plus one, capped at 7 with
            ' country and at 6 without. Each case checks whether the last line parsed is really a
            ' post code.
            Select Case LineCounter
                Case 2
                    'only one line
                    If APostCode(AddressForm.cbxAddressLine1.Text) Then
                        'one line and post code : postcode only
                        AddressForm.txtPostCode.Text = AddressForm.cbxAddressLine1.Text
                        AddressForm.cbxAddressLine1.Text = ""
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    Else
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    End If
                ' With two lines, the second line is either the post code or, failing that, the
                ' town.
                Case 3
                    'only two lines
                    If APostCode(AddressForm.cbxAddressLine2.Text) Then
                        'Two lines and postcode
                        AddressForm.txtPostCode.Text = AddressForm.cbxAddressLine2.Text
                        AddressForm.cbxAddressLine2.Text = ""
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    Else
                        AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                        AddressForm.cbxAddressLine2.Text = ""
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    End If
                Case 4
                    'only three lines
                    If APostCode(AddressForm.cbxTown.Text) Then
                        'Three lines and postcode
                        AddressForm.txtPostCode.Text = AddressForm.cbxTown.Text
                        AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                        AddressForm.cbxAddressLine2.Text = ""
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    Else
                        'three lines and no postcode
                        AddressForm.txtCounty.Text = AddressForm.cbxTown.Text
                        AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                        AddressForm.cbxAddressLine2.Text = ""
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    End If
                Case 5
                    'present case
                    If APostCode(AddressForm.txtCounty.Text) Then
                        'if counts second last line as a post code
                        AddressForm.txtPostCode.Text = AddressForm.txtCounty.Text
                        If AddressForm.txtCountry.Text = "" Then
                            If AddressForm.cbxTown.Text = "United Kingdom" Then
                                AddressForm.txtCounty.Text = ""
                                AddressForm.txtCountry.Text = AddressForm.cbxTown.Text
                            Else
                                AddressForm.txtCounty.Text = AddressForm.cbxTown.Text
                            End If
                            AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                            AddressForm.cbxAddressLine2.Text = ""
                            If AddressForm.txtCountry.Text = "" Then
                                AddressForm.txtCountry.Text = curConfiguration.Country
                            End If
                        Else
                            AddressForm.txtCounty.Text = AddressForm.cbxTown.Text
                            AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                            AddressForm.cbxAddressLine2.Text = ""
                            AddressForm.txtCountry.Text = curConfiguration.Country
                        End If
                    Else
                        AddressForm.txtCountry.Text = curConfiguration.Country
                    End If
                Case Else
                    If curConfiguration.UseCountryInAddress Then
                        If APostCode(AddressForm.txtCountry.Text) Then
                            AddressForm.txtPostCode.Text = AddressForm.txtCountry.Text
                            If AddressForm.txtCounty.Text = curConfiguration.Country Then
                                AddressForm.txtCountry.Text = AddressForm.txtCounty.Text
                                AddressForm.txtCounty.Text = AddressForm.cbxTown.Text
                                AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                                AddressForm.cbxAddressLine2.Text = ""
                            Else
                                AddressForm.txtCountry.Text = AddressForm.txtCounty.Text
                                AddressForm.txtCounty.Text = AddressForm.cbxTown.Text
                                AddressForm.cbxTown.Text = AddressForm.cbxAddressLine2.Text
                                AddressForm.cbxAddressLine2.Text = ""
                            End If
                        End If
                    End If
            End Select
            AddressForm.txtPostCode.Text = StrConv(AddressForm.txtPostCode.Text, vbUpperCase)
            Select Case UCase(AddressForm.txtCounty.Text)
                'case of the line is actually a city that you'd have in counties
                Case "LONDON", "CARDIFF"
                    If AddressForm.cbxAddressLine2.Text = "" Then
                        AddressForm.cbxAddressLine2.Text = AddressForm.cbxTown.Text
                        AddressForm.cbxTown.Text = AddressForm.txtCounty.Text
                        AddressForm.txtCounty.Text = ""
                    End If
                Case Else
                    'If the line is a standatd county, don't do a thing
            End Select
            ' Clears a county that merely repeats the configured country.
            If AddressForm.txtCounty.Text = curConfiguration.Country Then
                AddressForm.txtCounty.Text = ""
            End If
            Select Case curConfiguration.Country
                Case "Jersey"
                    If AddressForm.txtCounty.Text = "" Then
                        AddressForm.txtCounty.Text = AddressForm.cbxTown.Text
                        AddressForm.cbxTown.Text = ""
                    End If
                    If AddressForm.cbxAddressLine2.Text = "" AndAlso AddressForm.cbxTown.Text <> "" Then
                        AddressForm.cbxAddressLine2.Text = AddressForm.cbxTown.Text
                        AddressForm.cbxTown.Text = ""
                    End If
            End Select
            ' Passes the dirty flag to the dialog. The dialog is modal, so Dispose runs only after
            ' AddressForm_Modified or AddressForm_Cancel has closed it.
            AddressForm.AddressChanged = m_AddressChanged
            AddressForm.ShowDialog()
            AddressForm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' This overload sets country from the configuration. Both overloads mark the control
    ''' initialised and rebuild the text, which raises Modified through TextChanged whenever the
    ''' text differs.
    ''' </summary>
    Public Sub Populate(ByVal AddressLine1 As String, _
                        ByVal AddressLine2 As String, ByVal Town As String, _
                        ByVal County As String, ByVal PostCode As String)

        IsInitialised = True

        m_AddressLine1 = AddressLine1
        m_AddressLine2 = AddressLine2
        m_Town = Town
        m_County = County
        m_Country = curConfiguration.Country
        m_PostCode = PostCode

        FillAddress()

    End Sub

    ''' <summary>
    ''' This overload stores the given country as is, so an empty one leaves the Country getter to
    ''' fall back to the configured country.
    ''' </summary>
    Public Sub Populate(ByVal AddressLine1 As String, _
                        ByVal AddressLine2 As String, ByVal Town As String, _
                        ByVal County As String, ByVal Country As String, ByVal PostCode As String)

        IsInitialised = True

        m_AddressLine1 = AddressLine1
        m_AddressLine2 = AddressLine2
        m_Town = Town
        m_County = County
        m_Country = Country
        m_PostCode = PostCode

        FillAddress()

    End Sub

    ''' <summary>
    ''' Fixes the control at 248 by 96 when it is created.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        CreateControl()
        Width = 248
        Height = 96
    End Sub

    ''' <summary>
    ''' Any resize snaps back to 248 by 96, so neither the designer nor the host can change the
    ''' size.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        Width = 248
        Height = 96
    End Sub

    Private Sub btnPostCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPostcodeLookup.Click
        ' Looks up the stored post code, not the text currently typed in the box.
        DisplayPostCodeMatches(PostCode)
    End Sub

    ''' <summary>
    ''' Shows the matches modally. With no selection, focus returns to the box and the fields are
    ''' left alone. With a selection, the five-argument Populate runs, so country resets to the
    ''' configured one, and Modified is then raised.
    ''' </summary>
    Private Sub DisplayPostCodeMatches(ByVal PostCode As String)
        Using frmPostCode As New frmPostCodeMatches

            frmPostCode.Display(PostCode)
            frmPostCode.ShowDialog()

            If frmPostCode.SelectedAddress Is Nothing Then
                txtAddress.Focus()
                Exit Sub
            End If

            Populate(frmPostCode.SelectedAddress.AddressLine1, frmPostCode.SelectedAddress.AddressLine2, frmPostCode.SelectedAddress.Town, frmPostCode.SelectedAddress.County, frmPostCode.SelectedAddress.Postcode)
            RaiseEvent Modified(Me, New System.EventArgs)

        End Using
    End Sub

End Class
