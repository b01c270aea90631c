' Builds letter report designs through a multi-tab wizard driven by toolbar clicks. Next and
' Previous move between tabs along routes chosen by the letter-source and grouping radio buttons,
' and they enable or disable the toolbar tools so CreateLetters can only be used on the Finish
' tab. Existing letters and document-manager definitions are loaded into LetterDocument while
' navigating. A new letter is built only in CreateLetters, which calls CreateLetterBody to add
' bands, a name-and-address header, a date and the letter text. ResolveField maps chosen table and
' column pairs to column ordinals in SQLSchemaInfo, and those ordinals are used to read column
' names from DataSource.
Partial Public Class frmLetterWizard
    Inherits Tortenix.CoreV4.frmBase

#Region "Members and properties"

#End Region

#Region "Toolbar events"

    ''' <summary>
    ''' Standard menu keys are handled by RibbonExtender first. Any other key navigates the wizard,
    ''' creates letters, quits, or inserts a field placeholder into the letter text.
    ''' </summary>
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        'Are we a standard menu option
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            'No, we are not!

            Select Case e.Tool.Key

                Case "CreateLetters"
                    ' CreateLetters runs only when the letter name passes
                    ' ReportShared.ValidVariableName; otherwise this click does nothing more here.
                    If ReportShared.ValidVariableName("Letter Name", txtLetterName.Text) Then
                        CreateLetters()
                    End If

                Case "Quit"
                    ' Cancel lets the caller tell an abandoned wizard apart from one closed by
                    ' CreateLetters, which sets OK.
                    DialogResult = DialogResult.Cancel
                    Close()

                Case "Previous"
                    ' Previous mirrors the routes Next takes, so going back lands on the tab the
                    ' forward path came from. For example, in preset mode LetterGroup goes back to
                    ' CommunicationInfo.
                    Select Case tcWizard.SelectedTab.Key
                        Case "LetterGroup"
                            If rdoPreset.Checked Then
                                tcWizard.Tabs("CommunicationInfo").Selected = True
                            Else
                                tcWizard.Tabs("NameAddressInfo").Selected = True
                            End If
                        Case "CommunicationInfo", "NameAddressInfo"
                            tcWizard.Tabs("Welcome").Selected = True
                        Case "Finish"
                            ' For an existing letter, Next jumps from Welcome straight to Finish,
                            ' so going back skips every tab in between.
                            If rdoExistingLetter.Checked Then
                                tcWizard.Tabs("Welcome").Selected = True
                            Else
                                'RevSep2017 Removed "Section" tab
                                If rdoDocumentManager.Checked Then
                                    tcWizard.Tabs("DocumentDefinition").Selected = True
                                ElseIf rdoPreset.Checked Then
                                    tcWizard.Tabs("Template").Selected = True
                                Else
                                    tcWizard.Tabs("Publish").Selected = True
                                End If
                            End If
                        Case Else
                            ' Other tabs step back by index; the guard keeps the first tab from
                            ' asking for index -1.
                            If tcWizard.SelectedTab.Index > 0 Then
                                tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                            End If
                    End Select

                    ' Any backward move leaves Finish, so Next is turned back on and CreateLetters
                    ' off until Finish is reached again.
                    tbManager.Tools("Next").SharedProps.Enabled = True
                    tbManager.Tools("CreateLetters").SharedProps.Enabled = False

                    'Move to previous tab
                    If tcWizard.SelectedTab.Key = "Welcome" Or (AnalysisBase.StandAloneMode And tcWizard.SelectedTab.Key = "LetterGroup") Then
                        ' In stand-alone mode LetterGroup is treated as the first tab, so Previous
                        ' is disabled there as it is on Welcome.
                        tbManager.Tools("Previous").SharedProps.Enabled = False
                    End If

                Case "Next"

                    'Moving to next tab
                    Select Case tcWizard.SelectedTab.Key

                        Case "Welcome"
                            If rdoExistingLetter.Checked Then
                                'RevSep2017 Selecting existing letter completes setup.
                                If txtExistingLetter.Text = "" Then
                                    CoreV4.CoreFunctions.ShowErrorMessage("Please Select an Existing Letter to use", "Select Existing Letter")
                                    Exit Sub
                                End If
                                Try
                                    ' The design is opened here, not in CreateLetters. On failure
                                    ' the message is shown and the wizard stays on Welcome; on
                                    ' success CreateLetters only needs to close with OK.
                                    LetterDocument.OpenDesign(txtExistingLetter.Text)
                                Catch ex As Exception
                                    CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Select Existing Letter")
                                    Exit Sub
                                End Try
                                tcWizard.Tabs("Finish").Selected = True
                            ElseIf rdoDocumentManager.Checked Then
                                tcWizard.Tabs("DocumentDefinition").Selected = True
                                ' The DocumentsLoaded flag fills the definitions list on the first
                                ' visit only, even if the user goes back and forth.
                                If Not DocumentsLoaded Then
                                    DocumentDefinitions.Display(Tortenix.CoreV4.DocumentDefinitions.enumFilterType.Reports)
                                    DocumentsLoaded = True
                                End If
                            Else
                                If rdoPreset.Checked Then
                                    tcWizard.Tabs("CommunicationInfo").Selected = True
                                Else
                                    tcWizard.Tabs("NameAddressInfo").Selected = True
                                End If

                            End If
                        Case "DocumentDefinition"
                            Dim DefinitionRow As Tortenix.DataObject.Models.tblDocument = DocumentDefinitions.SelectedDocument()
                            ' With no definition selected the wizard stays on this tab.
                            If DefinitionRow Is Nothing Then
                                CoreV4.CoreFunctions.ShowMessage("Please select the existing report definition", "Select Report")
                            Else
                                ' The stored definition bytes are copied into a memory stream and
                                ' rewound to zero before OpenDesign, which would otherwise start
                                ' reading at the end of the stream.
                                Dim ReportStream As New System.IO.MemoryStream
                                Dim ReportDefinition() As Byte = DocumentManager.GetDefinitionByNameAndVariation(DefinitionRow.DocumentName, DefinitionRow.DocumentVariation)
                                ReportStream.Write(ReportDefinition, 0, ReportDefinition.Length)
                                ReportStream.Position = 0
                                LetterDocument.OpenDesign(ReportStream)
                                ' The design takes the document name without its extension; for
                                ' example, "Offer.xml" becomes "Offer".
                                LetterDocument.Design.Name = System.IO.Path.GetFileNameWithoutExtension(DefinitionRow.DocumentName)
                                tcWizard.Tabs("Finish").Selected = True
                            End If

                        Case "CommunicationInfo"
                            tcWizard.Tabs("LetterGroup").Selected = True

                        Case "LetterGroup"
                            '6378 If group by chosen has no column selected - break! Sept2015
                            If rdoByGroup.Checked AndAlso tvSelectedGroups.Nodes.Count = 0 Then
                                CoreV4.CoreFunctions.ShowErrorMessage("Please select a least one column", "Select Group Column")
                            Else
                                tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                            End If

                        Case "Template"
                            ' Preset letters skip Publish, matching the route Previous takes back
                            ' from Finish.
                            If rdoPreset.Checked Then
                                tcWizard.Tabs("Finish").Selected = True
                            Else
                                tcWizard.Tabs("Publish").Selected = True
                            End If

                        Case Else
                            ' Other tabs advance by index; the guard stops at the last tab.
                            If tcWizard.SelectedTab.Index < (tcWizard.Tabs.Count - 1) Then
                                tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                            End If
                    End Select

                    ' After any forward move Previous is available. Reaching Finish swaps Next for
                    ' CreateLetters.
                    tbManager.Tools("Previous").SharedProps.Enabled = True
                    If tcWizard.SelectedTab.Key = "Finish" Then
                        tbManager.Tools("Next").SharedProps.Enabled = False
                        tbManager.Tools("CreateLetters").SharedProps.Enabled = True
                    End If
                    ' Arriving at Section with no fields chosen calls AutoSetup, so that
                    ' CreateLetterBody, which reads the same GetFieldNames(10) list, has fields to
                    ' use.
                    If tcWizard.SelectedTab.Key = "Section" Then
                        Dim SelectedFields As List(Of CoreV4.TableColumnPair)
                        SelectedFields = AnalysisFieldSelectSection.GetFieldNames(10)
                        If SelectedFields.Count = 0 Then
                            AnalysisFieldSelectSection.AutoSetup()
                        End If
                    End If

                Case Else
                    ' Keys that start with the 12 characters "LetterField_" insert that tool's
                    ' caption in braces at the caret, but only while the letter text is being
                    ' edited.
                    If Mid(e.Tool.Key, 1, 12) = "LetterField_" Then
                        'A letter field has been clicked
                        If txtLetterContent.IsInEditMode Then
                            Dim xPosition As Integer
                            xPosition = txtLetterContent.SelectionStart
                            ' Example: with text "Dear ,", caret at 5 and caption "Name", the
                            ' result is "Dear " & "{Name}" & ",", and the caret moves to 5 + 4 + 2
                            ' = 11, just after the closing brace.
                            txtLetterContent.Text = Mid(txtLetterContent.Text, 1, xPosition) & "{" & CType(e.Tool.SharedProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption & "}" & Mid(txtLetterContent.Text, xPosition + 1)
                            txtLetterContent.SelectionStart = xPosition + CType(e.Tool.SharedProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption.Length + 2
                        End If
                    End If
            End Select

        End If

    End Sub

#End Region

#Region "Create Letters"

    Private Sub CreateLetters()
        ' Only a new letter builds a design here. Existing and document-manager letters were
        ' already opened while navigating, so those paths just close with OK.
        If rdoNewLetter.Checked Then

            'Setup new letter
            LetterDocument.DefineDefaultLetter(Connection, m_SQL)
            LetterDocument.Design.asReport.OrderBy = AnalysisFieldSelectOrderBy.GetOrderByFields()
            LetterDocument.Design.asReport().Template = txtTemplate.Text

            LetterDocument.Design.Name = txtLetterName.Text
            CreateLetterBody()

        End If


        DialogResult = DialogResult.OK
        Close()

    End Sub

#Region "Letter Generation"
    ''' <summary>
    ''' Turns the wizard choices into bands. It makes either one band per record, or a chain of
    ''' nested group bands whose innermost band holds the letter.
    ''' </summary>
    Private Sub CreateLetterBody()

        Dim LetterBand As Band

        'Set top print area to false
        LetterDocument.Design.Header.Visible = New BooleanFormula(LetterDocument.Design.Header, "Visible", False)
        LetterDocument.Design.Footer.Visible = New BooleanFormula(LetterDocument.Design.Footer, "Visible", False)
        LetterDocument.Design.PageHeader.Visible = New BooleanFormula(LetterDocument.Design.PageHeader, "Visible", True)
        LetterDocument.Design.PageFooter.Visible = New BooleanFormula(LetterDocument.Design.PageFooter, "Visible", True)

        LetterDocument.Design.PageHeader.SubAreas.Add(New SubArea(LetterDocument.Design.PageHeader))
        LetterDocument.Design.PageFooter.SubAreas.Add(New SubArea(LetterDocument.Design.PageFooter))

        LetterDocument.Design.PageHeader.SubAreas(0).Height = 10
        LetterDocument.Design.PageFooter.SubAreas(0).Height = 10

        LetterDocument.Design.TopMargin = 80
        LetterDocument.Design.LeftMargin = 60
        LetterDocument.Design.RightMargin = 60
        LetterDocument.Design.BottomMargin = 60

        'Create a section per record with all data fields inside the section
        Dim PreviousBand As SegmentBase = Nothing
        ' CurrentBand starts at the design itself, so the first band created is attached directly
        ' to the design.
        Dim CurrentBand As SegmentBase = LetterDocument.Design
        Dim Section As New System.Text.StringBuilder

        ' In data-field mode the section description lists the chosen columns in braces, separated
        ' by spaces, for example "{FirstName} {LastName}". Fields that do not resolve, or a
        ' DataSource that is not a DataView, add nothing.
        If rdoDataField.Checked Then
            Dim Fields As List(Of CoreV4.TableColumnPair) = AnalysisFieldSelectSection.GetFieldNames(10)
            For Each Field In Fields
                Dim ColumnPosition As Integer = ResolveField(Field)
                If ColumnPosition >= 0 AndAlso TypeOf (DataSource) Is System.Data.DataView Then
                    If Section.Length Then Section.Append(" ")
                    Section.Append("{")
                    Section.Append(CType(DataSource, System.Data.DataView).Table.Columns(ColumnPosition).ColumnName)
                    Section.Append("}")
                End If
            Next
        Else
            Section.Append("{")
            ' Preset mode picks the CommunicationInfoList entry indexed by the second cell of the
            ' first selected grid row, so a row must be selected.
            Section.Append(CommunicationInfoList(CInt(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value)).LastName)
            Section.Append("} ")
            Section.Append("{")
            Section.Append(CommunicationInfoList(CInt(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value)).LastName)
            Section.Append("}")

        End If

        'Set the publish email
        If rdoDataField.Checked Then
            ' In data-field mode the publish email column comes from cboEmail only when publishing
            ' is allowed. Preset mode always sets both the email and recipient ID columns from the
            ' entry.
            If chkAllowPublish.Checked Then
                LetterDocument.Design.asReport.PublishEmailColumn = cboEmail.Text

            End If
        Else
            LetterDocument.Design.asReport.PublishEmailColumn = CommunicationInfoList(CInt(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value)).EmailAddress
            LetterDocument.Design.asReport.PublishContactIDColumn = CommunicationInfoList(CInt(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value)).RecipientIDColumn
        End If

        If rdoEachRecord.Checked Then
            ' Per-record sections are keyed on the "__SectionNo" column, with the description
            ' string built above.
            LetterDocument.Design.asReport.SectionPerRecord = True
            LetterDocument.Design.asReport.SectionBandColumn = "__SectionNo"
            LetterDocument.Design.asReport.SectionBandDescriptionColumn = Section.ToString()

            PreviousBand = LetterDocument.Design
            CurrentBand = New Band("", PreviousBand)
            PreviousBand.AddBand(CurrentBand)

            'Add just one band with the letter content
            LetterBand = CType(CurrentBand, Band)
            LetterBand.BandDataColumn = ""

            LetterBand.KeepTogether = True
            ' KeepTogether together with NewPage gives each record its own page, with the letter
            ' not split across a page break.
            LetterBand.NewPage = True
            LetterBand.Name = "Letter_MainBand"
            LetterBand.Header.Name = "Letter_Header"
            LetterBand.Footer.Name = "LetterFooter"
            LetterBand.Header.Visible = New BooleanFormula(LetterBand.Header, "Visible", True)
            LetterBand.Footer.Visible = New BooleanFormula(LetterBand.Footer, "Visible", True)
            LetterBand.Header.SubAreas.Add(New SubArea(LetterBand.Header))
            LetterBand.Footer.SubAreas.Add(New SubArea(LetterBand.Footer))

            ' CreateLetterHeader reads Header.SubAreas(0), so the sub area must be added first, as
            ' just done above.
            CreateLetterHeader(LetterBand.Header)

            'Create page detail 
            Dim LetterDetail As Detail = New Detail(LetterBand)
            LetterBand.Details.Add(LetterDetail)
            LetterDetail.SubAreas.Add(New SubArea(LetterDetail))

            ' The letter text becomes an RTF field in the detail area. EmbeddedDataFields is
            ' switched on only when the text contains a "{" placeholder.
            Dim LetterField As TextField = New TextField(LetterDetail.SubAreas(0), "__LetterContent", GetType(System.String), txtLetterContent.Text, 0)

            LetterField.isRTF = True
            LetterField.VertOffset = 10
            LetterField.HorizOffset = 1
            LetterField.WidthCanGrow = False
            LetterField.HeightCanGrow = True
            LetterField.FontSize = 14
            LetterField.Width = LetterDocument.Design.UseableWidth()
            LetterField.MultiLine = True
            If txtLetterContent.Text.IndexOf("{") >= 0 Then LetterField.EmbeddedDataFields = True
            ' The height comes from GetTextHeight at the usable page width. The sub area is that
            ' height plus 20.
            LetterField.Height = GetTextHeight(txtLetterContent.Text, LetterField.FontFamilyName, LetterField.FontSize, LetterField.FontStyle, LetterField.FontWeight, LetterField.Width)

            LetterDetail.SubAreas.Add(New SubArea(LetterDetail))
            LetterDetail.SubAreas(0).DisplayObjects.Add(LetterField)
            LetterDetail.SubAreas(0).Height = LetterField.Height + 20

            CreateLetterFooter(LetterBand.Footer)

        Else
            'Loop through selected group columns to create bands
            Dim SelectedGroups As Infragistics.Win.UltraWinTree.UltraTreeNode = tvSelectedGroups.Nodes(0)
            'Set the section column

            LetterDocument.Design.asReport.SectionPerRecord = False
            '4934 Group by the tag as this contains the alias if selected ie. "Co.name"
            LetterDocument.Design.asReport.SectionBandColumn = CType(SelectedGroups.Tag, String)
            LetterDocument.Design.asReport.SectionBandDescriptionColumn = Section.ToString

            ' Each pass descends to the first child node. A node without children becomes the
            ' innermost band and ends the loop by setting SelectedGroups to Nothing.
            While Not (SelectedGroups Is Nothing)

                PreviousBand = CurrentBand
                CurrentBand = New Band("", PreviousBand)
                PreviousBand.AddBand(CurrentBand)

                LetterBand = CType(CurrentBand, Band)
                '4934 Group by the tag as this contains the alias if selected ie. "Co.name"
                LetterBand.BandDataColumn = CType(SelectedGroups.Tag, String)
                LetterBand.KeepTogether = True

                ' Outer group bands do not force a page break and hide their header and footer;
                ' only the innermost band overrides these.
                LetterBand.NewPage = False
                LetterBand.Header.Visible = New BooleanFormula(LetterBand.Header, "Visible", False)
                LetterBand.Footer.Visible = New BooleanFormula(LetterBand.Footer, "Visible", False)
                '4934 Group by the tag as this contains the alias if selected ie. "Co.name"
                LetterBand.Name = CType(SelectedGroups.Tag, String)
                LetterBand.Header.Name = "Header_" + CType(SelectedGroups.Tag, String)
                LetterBand.Footer.Name = "Footer_" + CType(SelectedGroups.Tag, String)
                LetterBand.Header.SubAreas.Add(New SubArea(LetterBand.Header))
                LetterBand.Footer.SubAreas.Add(New SubArea(LetterBand.Footer))

                If SelectedGroups.Nodes.Count Then
                    SelectedGroups = SelectedGroups.Nodes(0)
                Else
                    LetterBand.NewPage = True
                    LetterBand.Header.Visible = New BooleanFormula(LetterBand.Header, "Visible", True)
                    LetterBand.Footer.Visible = New BooleanFormula(LetterBand.Footer, "Visible", True)

                    CreateLetterHeader(LetterBand.Header)


                    ' In group mode the letter text goes in the innermost band header at offset
                    ' 140, below the 140-high block from CreateLetterHeader. The detail is hidden,
                    ' so the letter prints once per group rather than once per row.
                    Dim LetterField As TextField = New TextField(LetterBand.Header.SubAreas(0), "__LetterContent", GetType(System.String), txtLetterContent.Text, 0)
                    LetterField.isRTF = True

                    LetterField.VertOffset = 140
                    LetterField.HorizOffset = 1
                    LetterField.WidthCanGrow = False
                    LetterField.HeightCanGrow = True
                    LetterField.Width = LetterDocument.Design.UseableWidth()
                    LetterField.FontSize = 14
                    If txtLetterContent.Text.IndexOf("{") >= 0 Then LetterField.EmbeddedDataFields = True
                    LetterField.Height = GetTextHeight(txtLetterContent.Text, LetterField.FontFamilyName, LetterField.FontSize, LetterField.FontStyle, LetterField.FontWeight, LetterField.Width)

                    LetterBand.Header.SubAreas(0).DisplayObjects.Add(LetterField)
                    ' The += adds to the 140 set by CreateLetterHeader. For example, a 60-high
                    ' text gives 140 + 60 + 20 = 220.
                    LetterBand.Header.SubAreas(0).Height += LetterField.Height + 20

                    'Create page detail 
                    Dim LetterDetail As Detail = New Detail(LetterBand)
                    LetterBand.Details.Add(LetterDetail)
                    LetterDetail.SubAreas.Add(New SubArea(LetterDetail))
                    LetterDetail.SubAreas(0).Height = 10
                    LetterDetail.Visible = New BooleanFormula(LetterDetail, "Visible", False)

                    SelectedGroups = Nothing
                End If


                ' CreateLetterFooter runs for every band. It leaves each footer hidden at height
                ' 10, including the innermost one made visible above.
                CreateLetterFooter(LetterBand.Footer)

            End While

        End If

    End Sub

    ''' <summary>
    ''' Builds the name-and-address block and date in the first sub area of the given area. The area
    ''' may grow taller than the 140 set here.
    ''' </summary>
    Private Sub CreateLetterHeader(ByVal Area As AreaBase)
        Area.SubAreas(0).Height = 140
        Area.HeightCanGrow = True

        Dim LetterNameAddress As TextField
        Dim VerticalLocation As Short = 0

        Dim FieldList As List(Of List(Of CoreV4.TableColumnPair))
        Dim PostCodeList As List(Of CoreV4.TableColumnPair)

        'Build the name and address block
        Dim fsbNameAddressString As New System.Text.StringBuilder()
        Dim fsbPostCodeString As System.Text.StringBuilder
        Dim FieldName As String
        Dim ColumnPosition As Integer

        If rdoDataField.Checked Then
            FieldList = Me.AnalysisFieldSelect.GetNameAddressFields()
        Else
            ' Preset mode passes the three checkbox options on to GetNameAddress; data-field mode
            ' uses the fields chosen in AnalysisFieldSelect.
            FieldList = CommunicationInfoList(CInt(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value)).GetNameAddress(chkCombineCountyPostCode.Checked, chkIncludeCountry.Checked, chkIncludeJobTitle.Checked)

        End If

        'Loop through all the general fields
        For Each PostCodeList In FieldList
            If PostCodeList.Count Then

                fsbPostCodeString = New System.Text.StringBuilder
                For Each Pair In PostCodeList
                    If fsbPostCodeString.Length Then fsbPostCodeString.Append(" ")
                    FieldName = ""
                    ColumnPosition = ResolveField(Pair)
                    ' A pair that does not resolve, or a DataSource that is neither a DataView nor
                    ' a DataTable, adds no placeholder.
                    If Not ColumnPosition < 0 Then
                        If TypeOf (DataSource) Is DataView Then
                            FieldName = CType(DataSource, DataView).Table.Columns(ResolveField(Pair)).ColumnName
                        ElseIf TypeOf (DataSource) Is System.Data.DataTable Then
                            FieldName = CType(DataSource, System.Data.DataTable).Columns(ResolveField(Pair)).ColumnName
                        End If
                        If Not (FieldName = "") Then fsbPostCodeString.Append("{" + FieldName + "}")
                    End If
                Next

                'Add the new line
                If fsbPostCodeString.Length Then
                    If fsbNameAddressString.Length Then fsbNameAddressString.AppendLine()
                    fsbNameAddressString.Append(fsbPostCodeString.ToString)
                End If
            End If
        Next


        'Create the text field and add it to the header
        'RevSep2017 Bigger Name and address block
        LetterNameAddress = New TextField(Area.SubAreas(0), "__NameAndAddressBlock", GetType(System.String), fsbNameAddressString.ToString, 0)
        ' The block sits at the top left with embedded data fields on, so the braced column names
        ' are filled per record.
        LetterNameAddress.VertOffset = 1
        LetterNameAddress.HorizOffset = 1
        LetterNameAddress.WidthCanGrow = True
        LetterNameAddress.HeightCanGrow = True
        LetterNameAddress.EmbeddedDataFields = True
        LetterNameAddress.Height = 100
        LetterNameAddress.FontSize = 14
        Area.SubAreas(0).DisplayObjects.Add(LetterNameAddress)
        'RevSep2017
        Dim dfDate As SpecialField
        'Create the date field and add it to the header
        dfDate = New SpecialField(Area.SubAreas(0), "__CurrentDate", ReportTypes.SpecialFieldTypeEnum.CurrentDate)
        ' The current date sits at offset 80, aligned right, inside the same 140-high sub area.
        dfDate.VertOffset = 80
        dfDate.HorizOffset = 1
        dfDate.HorizontalAlignment = System.Windows.HorizontalAlignment.Right
        dfDate.WidthCanGrow = True
        dfDate.FontSize = 14
        dfDate.Height = 20
        Area.SubAreas(0).DisplayObjects.Add(dfDate)

    End Sub

    Private Sub CreateLetterFooter(ByVal Area As AreaBase)

        ' Footers are kept at height 10 and always hidden.
        Area.SubAreas(0).Height = 10
        Area.Visible = New BooleanFormula(Area, "Visible", False)

    End Sub

    ''' <summary>
    ''' Returns the ColumnOrdinal of the first SQLSchemaInfo row whose table and column names match
    ''' the pair, ignoring case, or -1 when none match. For example, Contact.Email matches a row
    ''' with BaseTableName "contact" and ColumnName "EMAIL".
    ''' </summary>
    Private Function ResolveField(ByVal Field As CoreV4.TableColumnPair) As Integer
        ResolveField = -1
        For x As Integer = 0 To SQLSchemaInfo.Rows.Count - 1
            Dim fdrCurrentRow As DataRow = SQLSchemaInfo.Rows(x)
            ' Schema rows with no base table match only pairs whose TableName is empty.
            If IsDBNull(fdrCurrentRow("BaseTableName")) Then
                If (Field.TableName.ToLower = "") And (CStr(fdrCurrentRow("ColumnName")).ToLower = Field.ColumnName.ToLower) Then
                    ResolveField = CInt(fdrCurrentRow("ColumnOrdinal"))
                    Exit For
                End If
            Else
                If (CStr(fdrCurrentRow("BaseTableName")).ToLower = Field.TableName.ToLower) And (CStr(fdrCurrentRow("ColumnName")).ToLower = Field.ColumnName.ToLower) Then
                    ResolveField = CInt(fdrCurrentRow("ColumnOrdinal"))
                    Exit For
                End If
            End If
        Next
    End Function

    Private Function GetTextHeight(ByVal Text As String, ByVal FontFamilyName As String, ByVal FontSize As Short, ByVal FontStyle As System.Windows.FontStyle, ByVal FontWeight As System.Windows.FontWeight, ByVal MaxWidth As Integer)
        Dim TotalHeight As Integer = 0
        Dim TextList() As String = Text.Split(vbCrLf)
        For Each TextLine In TextList
            Dim TextSize As System.Windows.Size = ReportShared.GetTextSize(TextLine, FontFamilyName, FontSize, FontStyle, FontWeight)
            TotalHeight += TextSize.Height * ((TextSize.Width - 1) \ MaxWidth + 1)
        Next

        Return TotalHeight

    End Function

#End Region

#End Region

End Class
