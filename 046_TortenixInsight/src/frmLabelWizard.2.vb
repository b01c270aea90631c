' Drives a modal, multi-tab wizard that builds a new label design or loads an existing one, and
' hands a dialog result back to the caller. NewLabels and EditLabels fill the shared state (data
' source, schema, communication list and LabelDocument), pick the starting radio buttons and tab,
' and then block in ShowDialog. The toolbar handler moves between tabs according to the chosen
' definition source and name/address mode, and enables Create, Save and SaveAs only on the Finish
' tab. LoadLabelDocumentValues copies a design into the controls and UpdateDesign copies the
' controls back, dividing and multiplying the same measurements by CMtoDPI.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports System.IO
Imports Infragistics.Win

Partial Public Class frmLabelWizard : Inherits CoreV4.frmBase

#Region "Variables"

#Region "Declarations"

    ''' <summary>
    ''' Makes sure the label document definition list is displayed at most once per form; EditLabels
    ''' and the Next step onto the DocumentDefinition tab both check it and set it.
    ''' </summary>
    Dim DocumentsLoaded As Boolean = False
    ''' <summary>
    ''' When True, the preset path skips the CommunicationInfo tab in both directions, and
    ''' UpdateDesign takes its lines from the first CommunicationInfoList entry.
    ''' </summary>
    Dim isSpecifieldLabel As Boolean = False
    Dim SpecificLabelName As String = ""
#End Region

#Region "Properties"

    ''' <summary>
    ''' Assigning a schema rebuilds the available-field lists of both field selectors, so the schema
    ''' must be set before LoadLabelDocumentValues loads saved lines into them.
    ''' </summary>
    Public Property SQLSchemaInfo As DataTable
        Get
            Return m_SQLSchemaInfo
        End Get
        Set(value As DataTable)
            m_SQLSchemaInfo = value

            Dim lRow As DataRow

            ' Both selectors are cleared first, so a second assignment replaces the offered fields
            ' instead of appending to them.
            AnalysisFieldSelect.ClearAvailableFields()
            AnalysisFieldSelectOrderBy.ClearAvailableFields()

            ' Hidden rows are skipped. Calculated columns (no base table) and aliased columns are
            ' offered by their result column name with an empty table name, and all other columns
            ' by base table and base column; for example, a row with BaseTableName Customer,
            ' BaseColumnName Name and IsAliased False is offered as ("Customer", "Name").
            For Each lRow In SQLSchemaInfo.Rows
                If lRow("isHidden") = False Then
                    If lRow("BaseTableName") Is DBNull.Value Then
                        'If this row is a calculated field
                        AnalysisFieldSelect.AddAvailableField("", lRow("ColumnName"))
                        AnalysisFieldSelectOrderBy.AddAvailableField("", lRow("ColumnName"))
                    Else
                        If lRow("IsAliased") = True Then
                            AnalysisFieldSelect.AddAvailableField("", lRow("ColumnName"))
                            AnalysisFieldSelectOrderBy.AddAvailableField("", lRow("ColumnName"))
                        Else
                            AnalysisFieldSelect.AddAvailableField(lRow("BaseTableName"), lRow("BaseColumnName"))
                            AnalysisFieldSelectOrderBy.AddAvailableField(lRow("BaseTableName"), lRow("BaseColumnName"))
                        End If
                    End If
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Loads the style dictionary through GetLabelStyles on the first read and returns the cached
    ''' dictionary afterwards.
    ''' </summary>
    Public ReadOnly Property LabelStyles As Dictionary(Of String, LabelStyle)
        Get
            If m_LabelStyles Is Nothing Then GetLabelStyles()
            Return m_LabelStyles
        End Get
    End Property
    ''' <summary>
    ''' Builds a new list of the style keys on every read, so the combo box bound to it in the
    ''' constructor holds its own copy of the names.
    ''' </summary>
    Public ReadOnly Property LabelStyleNames As List(Of String)
        Get
            If m_LabelStyles Is Nothing Then GetLabelStyles()
            Dim result As New List(Of String)
            For Each lName As String In LabelStyles.Keys
                result.Add(lName)
            Next
            Return result
        End Get
    End Property

    Private _CommunicationList As List(Of CommunicationInfo)
    Public Property CommunicationList As List(Of CommunicationInfo)
        Get
            Return _CommunicationList
        End Get
        Set(value As List(Of CommunicationInfo))
            _CommunicationList = value
        End Set
    End Property

#End Region


#End Region

#Region "Overrides"

    ''' <summary>
    ''' Supplies the function key the base form reads through m_FunctionKey.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightLabelWizard"
    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The toolbar tools that only make sense later in the wizard start disabled; the Next and
    ''' Previous handlers switch them on and off as tabs change.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32
        txtAppearance.Appearance.ForeColor = Color.Black
        txtAppearance.Appearance.BackColor = Color.White
        txtAppearance.Font = New Font("Microsoft Sans Serif", 10)
        tbManager.Tools("Previous").SharedProps.Enabled = False
        tbManager.Tools("CreateLabels").SharedProps.Enabled = False
        tbManager.Tools("Save").SharedProps.Enabled = False
        tbManager.Tools("SaveAs").SharedProps.Enabled = False
        ' The combos are bound only when they have no source yet, and index 0 selects the first
        ' page size and the first style as defaults.
        If cboLabelPageSize.DataSource Is Nothing Then
            cboLabelPageSize.DataSource = PageSizes.GetPageSizes()
            cboLabelPageSize.SelectedIndex = 0
        End If
        If cboLabelStyle.DataSource Is Nothing Then
            cboLabelStyle.DataSource = LabelStyleNames
            cboLabelStyle.SelectedIndex = 0
        End If
        ' Used by the Next handler to fetch the stored bytes of the definition picked on the
        ' DocumentDefinition tab.
        DocumentManager = New Tortenix.CoreV4.DocumentManager(CoreV4.Common.ConnectionKey)
    End Sub

#End Region

#Region "Called Functions"

    ''' <summary>
    ''' Starts a wizard for a new label set built from the given connection and SQL, and returns OK
    ''' when Create closes the form or Cancel when Quit does. In stand-alone mode the new-definition
    ''' panel is hidden and data-field mode is forced. Otherwise preset mode is chosen only when
    ''' GetComunicationInfos finds at least one entry.
    ''' </summary>
    Public Function NewLabels(ByVal Connection As Connector.Connection, ByVal DataSource As DataView, ByVal SQLSchemaInfo As DataTable, ByVal SQL As String, ByVal CommunicationList As List(Of CommunicationInfo), ByVal SpecifieldLabel As Boolean, ByVal SpecificLabelName As String) As DialogResult
        Me.DataSource = DataSource
        Me.SQLSchemaInfo = SQLSchemaInfo
        Me.CommunicationList = CommunicationList
        isSpecifieldLabel = SpecifieldLabel

        'Create the Label Document Object which stores the connection and SQL
        LabelDocument = New LabelDocument(Connection, SQL)

        If AnalysisBase.StandAloneMode = True Then
            rdoDataField.Checked = True
            pnlNewDefinition.Visible = False
            ' Moves the existing-definition radio and panel up into the space left by the hidden
            ' new-definition panel.
            rdoExistingDefinition.Top = 201
            pnlExistingDefinition.Top = 224
        Else
            ' With no communication entries the preset option cannot be used, so the whole
            ' new-definition panel is disabled and data-field mode is selected.
            Dim CommunicationInfosFound As Integer = GetComunicationInfos()
            If CommunicationInfosFound = 0 Then
                pnlNewDefinition.Enabled = False
                rdoDataField.Checked = True
            Else
                rdoPreset.Checked = True
                If isSpecifieldLabel = True Then
                    rdoPreset.Text = "Print Label for " & SpecificLabelName
                End If
            End If
        End If

        ' Records the name/address mode before the dialog opens; it is False in stand-alone mode
        ' and when no communication entries exist, because those branches check rdoDataField
        ' instead.
        LabelDocument.LabelDesign.PredefinedNameAddress = rdoPreset.Checked

        ' ShowDialog blocks until Create or Quit closes the form, so the result read here is the
        ' one those handlers set.
        MyBase.ShowDialog()
        Return MyBase.DialogResult
    End Function

    ''' <summary>
    ''' Reopens the wizard on an existing LabelDocument. Values are loaded into the controls first,
    ''' then the source radio is set to match LabelDefinitionSource, and for document-manager
    ''' designs the definition list is displayed once and the stored document is activated by name.
    ''' </summary>
    Public Function EditLabels(ByVal DataSource As DataView, ByVal SQLSchemaInfo As DataTable, ByVal CommunicationList As List(Of CommunicationInfo), ByVal LabelDocument As LabelDocument) As DialogResult
        Me.DataSource = DataSource
        Me.SQLSchemaInfo = SQLSchemaInfo
        Me.LabelDocument = LabelDocument
        Me.CommunicationList = CommunicationList
        LoadLabelDocumentValues()


        If LabelDocument.LabelDefinitionSource = LabelDocument.enumLabelDefinitionSource.DocumentDefinition Then
            rdoDocumentManager.Checked = True
            If DocumentsLoaded = False Then
                DocumentDefinitions.Display(Tortenix.CoreV4.DocumentDefinitions.enumFilterType.LABEL)
                DocumentsLoaded = True
            End If
            DocumentDefinitions.Activate(LabelDocument.DocumentName)
        ElseIf LabelDocument.LabelDefinitionSource = LabelDocument.enumLabelDefinitionSource.FileDefinition Then
            rdoExistingDefinition.Checked = True
        Else
            rdoNewDefinition.Checked = True
        End If

        ' Picks the starting tab. Data-field designs open on NameAddressInfo with Previous
        ' enabled. Preset designs open on LabelInfo, but fall back to data-field mode on
        ' NameAddressInfo when no communication entries are found.
        If AnalysisBase.StandAloneMode = True Then
            tcWizard.Tabs("NameAddressInfo").Selected = True
            rdoDataField.Checked = True
            pnlNewDefinition.Visible = False
            rdoExistingDefinition.Top = 201
            pnlExistingDefinition.Top = 224
        Else
            Dim CommunicationInfosFound As Integer = GetComunicationInfos()
            If LabelDocument.LabelDesign.PredefinedNameAddress = False Then
                rdoDataField.Checked = True
                tcWizard.Tabs("NameAddressInfo").Selected = True
                tbManager.Tools("Previous").SharedProps.Enabled = True
            Else
                If CommunicationInfosFound = 0 Then
                    tcWizard.Tabs("NameAddressInfo").Selected = True
                    rdoDataField.Checked = True
                Else
                    rdoPreset.Checked = True
                    tcWizard.Tabs("LabelInfo").Selected = True
                End If
            End If
        End If


        MyBase.ShowDialog()
        Return MyBase.DialogResult
    End Function

#End Region

#Region "Control Handlers"

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        Select Case e.Tool.Key
            Case "CreateLabels"
                ' The definition source is written from the radio buttons just before closing, so
                ' the caller sees where the design came from.
                If rdoDocumentManager.Checked Then
                    LabelDocument.LabelDefinitionSource = LabelDocument.enumLabelDefinitionSource.DocumentDefinition
                ElseIf rdoExistingDefinition.Checked Then
                    LabelDocument.LabelDefinitionSource = LabelDocument.enumLabelDefinitionSource.FileDefinition
                Else
                    LabelDocument.LabelDefinitionSource = LabelDocument.enumLabelDefinitionSource.NewDefinition
                End If
                CreateLabels()
            Case "Quit"
                ' Quit hands Cancel back to NewLabels or EditLabels through DialogResult.
                DialogResult = MsgBoxResult.Cancel
                Me.Close()
            Case "Save"
                ' The design is copied from the controls first, so the saved data matches the
                ' screen. File definitions are written back to the path in txtExistingDefinition.
                ' Otherwise the serialised bytes are stored under the selected document's name,
                ' variation and path, with the current user in the update context.
                UpdateDesign()
                If rdoExistingDefinition.Checked = True Then
                    LabelDocument.SaveDesign(txtExistingDefinition.Text)
                Else
                    Dim lDefinition As tblDocument = DocumentDefinitions.SelectedDocument
                    Dim LabelDefinition As Byte() = LabelDocument.SerialiseDesign
                    Dim lDocumentManager As New CoreV4.DocumentManager(CoreV4.Common.ConnectionKey)
                    Dim lContext As New DataObject.UpdateContext(CoreV4.Common.CurrenttblUser.UserID, "Insight")
                    lDocumentManager.SaveDefinition(lContext, LabelDefinition, lDefinition.DocumentName, lDefinition.DocumentVariation, lDefinition.Path)
                End If
                tbManager.Tools("Save").SharedProps.Enabled = False

            Case "SaveAs"
                UpdateDesign()
                ' SaveAs passes the whole document to frmSaveDefinitionAs, which handles choosing
                ' where to save it.
                Dim SaveDefinitionForm As New frmSaveDefinitionAs
                SaveDefinitionForm.SaveAs(LabelDocument)
            Case "Previous"
                ' Previous mirrors the jumps Next makes, so going back returns to the tab you came
                ' from; for example, a preset with a specific label goes Start to LabelInfo, so
                ' Previous from LabelInfo goes back to Start.
                If tcWizard.SelectedTab.Index > 0 Then

                    Select Case tcWizard.SelectedTab.Key
                        Case "NameAddressInfo"
                            tcWizard.Tabs("Start").Selected = True
                        Case "LabelInfo"
                            If rdoPreset.Checked = True Then
                                If isSpecifieldLabel = True Then
                                    tcWizard.Tabs("Start").Selected = True
                                Else
                                    tcWizard.Tabs("CommunicationInfo").Selected = True
                                End If
                            Else
                                tcWizard.Tabs("NameAddressInfo").Selected = True
                            End If
                        Case "CommunicationInfo"
                            If rdoDocumentManager.Checked = True Then
                                tcWizard.Tabs("Start").Selected = True
                            Else
                                tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                            End If
                        ' When DataSource has fewer than two rows, Next jumps from LabelInfo
                        ' straight to Finish; a one-row source therefore steps back to LabelInfo
                        ' instead of the tab before Finish.
                        Case "Finish"
                            If DataSource.count < 2 Then
                                tcWizard.Tabs("LabelInfo").Selected = True
                            Else
                                tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                            End If
                        Case Else
                            tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                    End Select


                    ' After any step back, Next is available again and the tools that belong to
                    ' Finish are turned off; Previous is disabled only on Start.
                    tbManager.Tools("Next").SharedProps.Enabled = True
                    tbManager.Tools("CreateLabels").SharedProps.Enabled = False
                    tbManager.Tools("Save").SharedProps.Enabled = False
                    tbManager.Tools("SaveAs").SharedProps.Enabled = False


                    Select Case tcWizard.SelectedTab.Key
                        Case "Start"
                            tbManager.Tools("Previous").SharedProps.Enabled = False
                    End Select
                End If
            Case "Next"
                ' A valid definition name is required before leaving Start; ValidVariableName is
                ' expected to report the problem itself, since the handler just exits.
                If tcWizard.SelectedTab.Key = "Start" Then
                    If ValidVariableName("Definition Name", txtDefinitionName.Text) = False Then Exit Sub
                End If
                ' The stored bytes are copied into a memory stream and rewound to position 0 so
                ' OpenDesign reads from the start. A new LabelDocument replaces the current one,
                ' and its values are then loaded into the controls.
                If tcWizard.SelectedTab.Key = "DocumentDefinition" Then
                    If DocumentDefinitions.SelectedDocument Is Nothing Then
                        ShowMessage("You must select an existing definition to progress with the wizard", "Definition not Selected")
                        Exit Sub
                    Else
                        Dim lDocumentDefinition As tblDocument = DocumentDefinitions.SelectedDocument
                        Dim lDocumentStream As Stream = New MemoryStream
                        Dim lbyArray() As Byte = DocumentManager.GetDefinitionByNameAndVariation(lDocumentDefinition.DocumentName, lDocumentDefinition.DocumentVariation)
                        lDocumentStream.Write(lbyArray, 0, lbyArray.Length)
                        lDocumentStream.Position = 0
                        LabelDocument = New LabelDocument
                        LabelDocument.OpenDesign(lDocumentStream)
                        LoadLabelDocumentValues()
                    End If
                End If

                ' Navigation happens only when the current tab is not the last one.
                If tcWizard.SelectedTab.Index < tcWizard.Tabs.Count - 1 Then


                    Select Case tcWizard.SelectedTab.Key
                        Case "Start"
                            ' An empty path is rejected, and any failure to open the file is shown
                            ' with its message; in both cases the wizard stays on Start.
                            If rdoExistingDefinition.Checked = True Then
                                If txtExistingDefinition.Text = "" Then
                                    ShowErrorMessage("Please Select an Existing Label Definition to use", "Select Existing Label Definition")
                                    Exit Sub
                                Else
                                    Try
                                        LabelDocument.OpenDesign(txtExistingDefinition.Text)
                                        LoadLabelDocumentValues()
                                    Catch ex As Exception
                                        ShowErrorMessage(ex.Message, "Select Existing Label Definition")
                                        Exit Sub
                                    End Try

                                    tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                                End If
                            ElseIf rdoNewDefinition.Checked = True Then
                                ' For a new definition, data-field mode goes to NameAddressInfo.
                                ' Preset mode goes to CommunicationInfo so an entry can be picked,
                                ' or straight to LabelInfo for a specific label, which always uses
                                ' the first entry.
                                If rdoDataField.Checked = True Then
                                    tcWizard.Tabs("NameAddressInfo").Selected = True
                                Else
                                    If isSpecifieldLabel = True Then
                                        tcWizard.Tabs("LabelInfo").Selected = True
                                    Else
                                        tcWizard.Tabs("CommunicationInfo").Selected = True
                                    End If
                                End If
                            Else
                                tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                            End If
                        Case "CommunicationInfo"
                            tcWizard.Tabs("LabelInfo").Selected = True
                        Case "LabelInfo"
                            ' For example, a one-row source skips every tab between LabelInfo and
                            ' Finish, and the Finish case of Previous mirrors this jump.
                            If DataSource.count < 2 Then
                                tcWizard.Tabs("Finish").Selected = True
                            Else
                                tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                            End If
                        Case Else
                            tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                    End Select
                    tbManager.Tools("Previous").SharedProps.Enabled = True

                    Select Case tcWizard.SelectedTab.Key
                        ' Create and SaveAs are enabled on Finish. Save is enabled only for file
                        ' and document-manager sources, because only those have an existing place
                        ' to write back to.
                        Case "Finish"
                            tbManager.Tools("Next").SharedProps.Enabled = False
                            tbManager.Tools("CreateLabels").SharedProps.Enabled = True
                            tbManager.Tools("SaveAs").SharedProps.Enabled = True
                            If rdoExistingDefinition.Checked = True Or rdoDocumentManager.Checked = True Then
                                tbManager.Tools("Save").SharedProps.Enabled = True
                            End If
                        Case "DocumentDefinition"

                            ' The tab is used only for the document-manager source; any other
                            ' source passes straight on to the next tab.
                            If rdoDocumentManager.Checked = True Then
                                If DocumentsLoaded = False Then
                                    DocumentDefinitions.Display(Tortenix.CoreV4.DocumentDefinitions.enumFilterType.LABEL)
                                    DocumentsLoaded = True
                                End If
                            Else
                                tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                            End If
                    End Select
                End If
        End Select
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Copies the document's design into the controls, with the setting of all values placed
    ''' between RemoveLabelSizeHandlers and AddLabelSizeHandlers.
    ''' </summary>
    Private Sub LoadLabelDocumentValues()
        RemoveLabelSizeHandlers()
        With LabelDocument
            ' Colours are copied channel by channel from the design's brush colours into GDI
            ' colours; UpdateDesign does the reverse with SolidColorBrush.
            txtAppearance.Appearance.BackColor = System.Drawing.Color.FromArgb(.LabelDesign.Background.Color.A, .LabelDesign.Background.Color.R, .LabelDesign.Background.Color.G, .LabelDesign.Background.Color.B)
            txtAppearance.Appearance.ForeColor = System.Drawing.Color.FromArgb(.LabelDesign.Foreground.Color.A, .LabelDesign.Foreground.Color.R, .LabelDesign.Foreground.Color.G, .LabelDesign.Foreground.Color.B)

            Dim ContentFontStyle As System.Drawing.FontStyle

            ' The style starts empty (regular); Italic is set first and Bold is ORed in, so an
            ' italic bold design gives Italic Or Bold.
            ContentFontStyle = New System.Drawing.FontStyle
            If .LabelDesign.FontStyle = Windows.FontStyles.Italic Then ContentFontStyle = FontStyle.Italic
            If .LabelDesign.FontWeight = Windows.FontWeights.Bold Then ContentFontStyle = ContentFontStyle Or FontStyle.Bold
            txtAppearance.Font = New Font(.LabelDesign.FontFamilyName, .LabelDesign.FontSize, ContentFontStyle)

            txtLabelFirstRow.Value = .LabelDesign.FirstLabelRow
            txtLabelFirstColumn.Value = .LabelDesign.FirstLabelColumn
            cboLabelStyle.Text = .LabelDesign.StyleName
            ' Stored measurements are divided by CMtoDPI for display, and UpdateDesign multiplies
            ' by the same constant, so a value keeps its size across a load and save apart from
            ' rounding.
            txtHorizontalPitch.Value = .LabelDesign.HorizontalPitch / CMtoDPI
            txtVirticalPitch.Value = .LabelDesign.VirticalPitch / CMtoDPI
            cboLabelPageSize.Text = .LabelDesign.PageSize
            txtLabelPageLeftMargin.Value = .LabelDesign.PageLeftMargin / CMtoDPI
            txtLabelPageTopMargin.Value = .LabelDesign.PageTopMargin / CMtoDPI
            txtLabelsLeftMargin.Value = .LabelDesign.LeftMargin / CMtoDPI
            txtLabelsTopMargin.Value = .LabelDesign.TopMargin / CMtoDPI

            ' Saved name/address lines and sort fields are pushed into the selectors, whose
            ' available fields come from the SQLSchemaInfo setter.
            AnalysisFieldSelect.LoadNameAddressFields(.LabelDesign.Lines)
            AnalysisFieldSelectOrderBy.LoadOrderByFields(.LabelDesign.OrderBy)
        End With
        AddLabelSizeHandlers()
    End Sub


    ''' <summary>
    ''' Only a new definition is rebuilt from the controls; file and document-manager designs are
    ''' returned as they were loaded.
    ''' </summary>
    Private Sub CreateLabels()
        If rdoNewDefinition.Checked = True Then
            UpdateDesign()
        End If
        DialogResult = MsgBoxResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every control value back into LabelDocument, reversing LoadLabelDocumentValues.
    ''' </summary>
    Private Sub UpdateDesign()
        With LabelDocument
            .DocumentName = txtDefinitionName.Text
            .LabelDesign.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(txtAppearance.Appearance.BackColor.A, txtAppearance.Appearance.BackColor.R, txtAppearance.Appearance.BackColor.G, txtAppearance.Appearance.BackColor.B))
            .LabelDesign.Foreground = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(txtAppearance.Appearance.ForeColor.A, txtAppearance.Appearance.ForeColor.R, txtAppearance.Appearance.ForeColor.G, txtAppearance.Appearance.ForeColor.B))
            .LabelDesign.FontFamilyName = txtAppearance.Font.FontFamily.Name
            .LabelDesign.FontSize = txtAppearance.Font.Size

            ' Both branches assign a value, so clearing Italic or Bold on screen also clears it in
            ' the design.
            If txtAppearance.Font.Italic = True Then
                .LabelDesign.FontStyle = Windows.FontStyles.Italic
            Else
                .LabelDesign.FontStyle = Windows.FontStyles.Normal
            End If
            If txtAppearance.Font.Bold = True Then
                .LabelDesign.FontWeight = Windows.FontWeights.Bold
            Else
                .LabelDesign.FontWeight = Windows.FontWeights.Normal
            End If
            .LabelDesign.FirstLabelRow = txtLabelFirstRow.Value
            .LabelDesign.FirstLabelColumn = txtLabelFirstColumn.Value
            .LabelDesign.HorizontalPitch = txtHorizontalPitch.Value * CMtoDPI
            .LabelDesign.VirticalPitch = txtVirticalPitch.Value * CMtoDPI
            .LabelDesign.PageSize = cboLabelPageSize.Text
            .LabelDesign.PageLeftMargin = txtLabelPageLeftMargin.Value * CMtoDPI
            .LabelDesign.PageTopMargin = txtLabelPageTopMargin.Value * CMtoDPI
            .LabelDesign.LeftMargin = txtLabelsLeftMargin.Value * CMtoDPI
            .LabelDesign.TopMargin = txtLabelsTopMargin.Value * CMtoDPI

            .LabelDesign.StyleName = cboLabelStyle.Text
            ' Data-field mode uses the selector's lines. A specific label uses the first
            ' CommunicationInfoList entry. Otherwise the entry whose index is in the second cell
            ' of the first selected grid row is used, formatted with the county/post code, country
            ' and job title options.
            If rdoDataField.Checked = True Then
                .LabelDesign.Lines = AnalysisFieldSelect.GetNameAddressFields
            Else
                If isSpecifieldLabel = True Then
                    .LabelDesign.Lines = CommunicationInfoList.Item(0).GetNameAddress(True)
                Else
                    .LabelDesign.Lines = CommunicationInfoList.Item(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value).GetNameAddress(chkCombineCountyPostCode.Checked, chkIncludeCountry.Checked, chkIncludeJobTitle.Checked)
                End If
            End If
            ' The sort order is always taken from the order-by selector, whichever source the
            ' lines came from.
            .LabelDesign.OrderBy = AnalysisFieldSelectOrderBy.GetOrderByFields
        End With
    End Sub

    ''' <summary>
    ''' Only the foreground colour is edited here; the dialog opens on the current colour, and
    ''' anything other than OK leaves it unchanged.
    ''' </summary>
    Private Sub btnLabelColour_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLabelColour.Click
        ColorDialog1.Color = txtAppearance.Appearance.ForeColor
        Dim lResult As DialogResult = ColorDialog1.ShowDialog()
        If lResult <> DialogResult.OK Then Exit Sub
        txtAppearance.Appearance.ForeColor = ColorDialog1.Color
    End Sub

#End Region


End Class
