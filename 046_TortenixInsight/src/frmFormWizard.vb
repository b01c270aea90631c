' Runs a modal wizard that produces a ReportDocument form design in one of three ways: a default
' layout built in code, a .ltrx file opened from disk, or a definition fetched from the document
' manager. The caller invokes NewForm, which stores the connection, seeds the form name, creates
' an empty FormDocument and shows the dialog. Ribbon tool clicks then move between the tcWizard
' tabs and load the chosen design into FormDocument as the user goes forward. CreateForms builds
' the default body only for a new form, then closes with OK, after which the caller reads
' FormDocument; Quit closes with Cancel.
Imports System.IO
Imports System.Text

Public Class frmFormWizard
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Assigns the key for this screen to the m_FunctionKey field inherited from frmBase.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightFormWizard"
    End Sub

    ''' <summary>
    ''' NewForm replaces this with a fresh ReportDocument on every call, and the Next handler opens
    ''' designs into it, so it must be set before any Next step runs.
    ''' </summary>
    Private m_FormDocument As ReportDocument

    Property FormDocument() As ReportDocument
        Get
            Return m_FormDocument
        End Get
        Set(ByVal value As ReportDocument)
            m_FormDocument = value
        End Set
    End Property


    ''' <summary>
    ''' Set by NewForm and used only when CreateForms defines the default form.
    ''' </summary>
    Private Connection As Tortenix.Connector.Connection
    Private DocumentManager As Tortenix.CoreV4.DocumentManager
    ''' <summary>
    ''' Makes sure the document list is filled only the first time the DocumentDefinition tab is
    ''' reached, so later visits keep the user's list and selection.
    ''' </summary>
    Private DocumentsLoaded As Boolean = False
    Private DocumentsLoadedTemplates As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        tbManager.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.Logo32
        ' Both tools start disabled; the Next handler enables Previous after a step and enables
        ' CreateForms only when the Finish tab is reached.
        tbManager.Tools.Item("Previous").SharedProps.Enabled = False
        tbManager.Tools.Item("CreateForms").SharedProps.Enabled = False

        ' Used to fetch the stored bytes of a definition chosen on the DocumentDefinition tab.
        DocumentManager = New Tortenix.CoreV4.DocumentManager(Tortenix.CoreV4.Common.ConnectionKey)
        RibbonTab = tbManager.Ribbon.Tabs("Home")

    End Sub

    Private RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab

    ''' <summary>
    ''' Any exception from ShowPopup, such as an unknown key, is reported in a message instead of
    ''' being passed to the caller.
    ''' </summary>
    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            Me.tbManager.ShowPopup(key)
        Catch ex As Exception
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try

    End Sub

    ''' <summary>
    ''' The name is cleaned by MakeValidVariableName before it is shown. ShowDialog blocks until the
    ''' dialog closes, and only CreateForms sets the result to OK.
    ''' </summary>
    Public Function NewForm(ByVal FormName As String, ByVal Connection As Tortenix.Connector.Connection) As System.Windows.Forms.DialogResult

        Me.Connection = Connection
        txtFormName.Text = ReportShared.MakeValidVariableName(FormName)
        Me.FormDocument = New ReportDocument
        Me.ShowDialog()
        Return Me.DialogResult

    End Function

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        ' Standard menu keys go to RibbonExtender first; this form handles a key only when that
        ' call returns False.
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Select Case e.Tool.Key
                Case "CreateForms"
                    ' The name is checked whichever option is chosen, and an invalid name means
                    ' CreateForms is not called, so the dialog stays open.
                    If ReportShared.ValidVariableName("Form Name", Me.txtFormName.Text) Then
                        CreateForms()
                    End If
                Case "Quit"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                Case "Previous"
                    ' From Finish, Previous jumps straight back to Welcome because Next may have
                    ' skipped the middle tabs. Elsewhere it steps back one tab and never goes
                    ' below index 0.
                    Select Case tcWizard.SelectedTab.Key
                        Case "Finish"
                            tcWizard.Tabs.Item("Welcome").Selected = True
                        Case Else
                            If tcWizard.SelectedTab.Index > 0 Then tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                    End Select
                    tbManager.Tools("Next").SharedProps.Enabled = True
                    tbManager.Tools("CreateForms").SharedProps.Enabled = False
                    ' Previous stays disabled on Welcome and is always disabled in stand-alone
                    ' mode.
                    If tcWizard.SelectedTab.Key = "Welcome" Or AnalysisBase.StandAloneMode Then tbManager.Tools("Previous").SharedProps.Enabled = False
                Case "Next"
                    Select Case tcWizard.SelectedTab.Key

                        Case "Welcome"

                            ' The existing-form option opens the file during Next. On an empty
                            ' path or an open error, the handler exits before any tab or tool
                            ' state changes, so the user stays on Welcome.
                            If rdoExistingForm.Checked Then
                                If txtExistingForm.Text = "" Then
                                    Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please Select an Existing Form to use", "Select Existing Form")
                                    Exit Sub
                                Else
                                    Try
                                        Me.FormDocument.OpenDesign(Me.txtExistingForm.Text)
                                    Catch ex As Exception
                                        Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Select Existing Form")
                                        Exit Sub
                                    End Try

                                End If
                                tcWizard.Tabs.Item("Finish").Selected = True
                            ElseIf rdoDocumentManager.Checked Then
                                tcWizard.Tabs.Item("DocumentDefinition").Selected = True

                                ' The Display call runs only once per dialog instance, whatever
                                ' the number of round trips.
                                If Me.DocumentsLoaded = False Then

                                    DocumentDefinitions.Display(Tortenix.CoreV4.DocumentDefinitions.enumFilterType.Forms)
                                    DocumentsLoaded = True
                                End If
                            Else
                                ' This is the new-form option. Nothing is loaded here, and the
                                ' layout is built later by CreateForms.
                                tcWizard.Tabs.Item("Finish").Selected = True
                            End If

                        Case "DocumentDefinition"
                            Dim sel As Tortenix.DataObject.Models.tblDocument = DocumentDefinitions.SelectedDocument()

                            ' With no selection, the tab does not change, but the code after this
                            ' Select still enables Previous.
                            If sel Is Nothing Then
                                Tortenix.CoreV4.CoreFunctions.ShowMessage("Please select the existing report definition", "Select Report")
                            Else
                                ' The definition bytes are written into a memory stream, which is
                                ' rewound to position 0 so OpenDesign reads from the start.
                                Dim st As Stream = New MemoryStream
                                Dim bt As Byte() = DocumentManager.GetDefinitionByNameAndVariation(sel.DocumentName, sel.DocumentVariation)
                                st.Write(bt, 0, bt.Length)
                                st.Position = 0
                                Me.FormDocument.OpenDesign(st)
                                ' For example, a document named "Invoice.ltrx" gives the design
                                ' the name "Invoice".
                                Me.FormDocument.Design.Name = IO.Path.GetFileNameWithoutExtension(sel.DocumentName)
                                tcWizard.Tabs.Item("Finish").Selected = True
                            End If
                        Case Else
                            ' Any other tab advances one step, stopping at the last tab.
                            If tcWizard.SelectedTab.Index < tcWizard.Tabs.Count - 1 Then tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                    End Select
                    tbManager.Tools("Previous").SharedProps.Enabled = True
                    ' Finish ends the forward path, so Next is disabled and CreateForms becomes
                    ' the only way to complete.
                    If tcWizard.SelectedTab.Key = "Finish" Then
                        tbManager.Tools("Next").SharedProps.Enabled = False
                        tbManager.Tools("CreateForms").SharedProps.Enabled = True
                    End If
                Case Else
            End Select
        End If
    End Sub

    Private Sub CreateForms()

        ' The other two options already loaded their design during Next, so for them CreateForms
        ' only closes with OK.
        If rdoNewForm.Checked Then
            Me.FormDocument.DefineDefaultForm(Me.Connection)

            Me.FormDocument.Design.asReport.Template = ""

            Me.FormDocument.Design.Name = txtFormName.Text

            CreateFormBody()
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Hides the report header, report footer, page header and page footer, and gives the two page
    ''' areas one sub-area each with height 10. It then sets the margins to 80 top and 60 on the
    ''' other three sides, and adds a single band holding one detail. The band header and footer are
    ''' shaped by CreateFormHeader and CreateFormFooter.
    ''' </summary>
    Private Sub CreateFormBody()
        Me.FormDocument.Design.Header.Visible = New BooleanFormula(Me.FormDocument.Design.Header, "Visible", False)
        Me.FormDocument.Design.Footer.Visible = New BooleanFormula(Me.FormDocument.Design.Footer, "Visible", False)
        Me.FormDocument.Design.PageHeader.Visible = New BooleanFormula(Me.FormDocument.Design.PageHeader, "Visible", False)
        Me.FormDocument.Design.PageFooter.Visible = New BooleanFormula(Me.FormDocument.Design.PageFooter, "Visible", False)

        Me.FormDocument.Design.PageHeader.SubAreas.Add(New SubArea(Me.FormDocument.Design.PageHeader))
        Me.FormDocument.Design.PageFooter.SubAreas.Add(New SubArea(Me.FormDocument.Design.PageFooter))
        Me.FormDocument.Design.PageHeader.SubAreas(0).Height = 10
        Me.FormDocument.Design.PageFooter.SubAreas(0).Height = 10
        Me.FormDocument.Design.PageHeader.SubAreas(0).Name = "PageHeaderSubArea"
        Me.FormDocument.Design.PageFooter.SubAreas(0).Name = "PageFooterSubArea"
        Me.FormDocument.Design.TopMargin = 80
        Me.FormDocument.Design.LeftMargin = 60
        Me.FormDocument.Design.RightMargin = 60
        Me.FormDocument.Design.BottomMargin = 60

        Dim eSegment As SegmentBase = Nothing
        'Now the Body of the report
        Dim bdMain As SegmentBase = Me.FormDocument.Design
        Dim formula As New StringBuilder

        'NOW set up the band column
        Me.FormDocument.Design.asReport.SectionPerRecord = True
        Me.FormDocument.Design.asReport.SectionBandColumn = "__SectionNo"
        Me.FormDocument.Design.asReport.SectionBandDescriptionColumn = formula.ToString
        eSegment = Me.FormDocument.Design

        ' bdMain is declared as SegmentBase, so every Band-only property below needs a CType to
        ' Band. The band has no data column, is kept together and starts a new page.
        bdMain = New Band("", eSegment)
        eSegment.AddBand(CType(bdMain, Band))
        CType(bdMain, Band).BandDataColumn = ""
        CType(bdMain, Band).KeepTogether = True
        CType(bdMain, Band).NewPage = True
        CType(bdMain, Band).Name = "Form_MainBand"
        CType(bdMain, Band).Header.Name = "Form_Header"
        CType(bdMain, Band).Footer.Name = "FormFooter"

        ' The band header and footer are hidden by these formulas, each gets one named sub-area,
        ' and the two helper calls then set their heights.
        CType(bdMain, Band).Header.Visible = New BooleanFormula(CType(bdMain, Band).Header, "Visible", False)
        CType(bdMain, Band).Footer.Visible = New BooleanFormula(CType(bdMain, Band).Footer, "Visible", False)

        CType(bdMain, Band).Header.SubAreas.Add(New SubArea(CType(bdMain, Band).Header))
        CType(bdMain, Band).Footer.SubAreas.Add(New SubArea(CType(bdMain, Band).Footer))
        CType(bdMain, Band).Header.SubAreas(0).Name = "HeaderSubArea"
        CType(bdMain, Band).Footer.SubAreas(0).Name = "FooterSubArea"

        CreateFormHeader(CType(bdMain, Band).Header)


        ' The body consists of one detail with a single sub-area of height 100.
        Dim dDetail As New Detail(bdMain)
        bdMain.Details.Add(dDetail)
        dDetail.SubAreas.Add(New SubArea(dDetail))

        dDetail.SubAreas(0).Height = 100
        dDetail.SubAreas(0).Name = "DetailSubArea"

        CreateFormFooter(CType(bdMain, Band).Footer)

    End Sub

    ''' <summary>
    ''' Expects the area to hold at least one sub-area. It sets the first one to height 140 and lets
    ''' the area grow.
    ''' </summary>
    Private Sub CreateFormHeader(ByVal Area As AreaBase)
        Area.SubAreas(0).Height = 140
        Area.HeightCanGrow = True
    End Sub

    ''' <summary>
    ''' Expects the area to hold at least one sub-area. It sets the first one to height 10 and
    ''' applies a hidden Visible formula again.
    ''' </summary>
    Private Sub CreateFormFooter(ByVal Area As AreaBase)
        Area.SubAreas(0).Height = 10
        Area.Visible = New BooleanFormula(Area, "Visible", False)
    End Sub

    ''' <summary>
    ''' The Create ribbon group is shown only while the Finish tab is selected.
    ''' </summary>
    Private Sub tcWizard_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcWizard.SelectedTabChanged
        Select Case tcWizard.SelectedTab.Key
            Case "Finish"
                tbManager.Ribbon.Tabs("Home").Groups("Create").Visible = True
            Case Else
                tbManager.Ribbon.Tabs("Home").Groups("Create").Visible = False
        End Select

    End Sub

    Private Sub btnTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim folder_path As String
        If CoreV4.Common.DashboardBaseAssembly IsNot Nothing Then
            'Dashboard runtime
            folder_path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & _
               "\Tortenix\" & CoreV4.Common.Product.Key
        Else
            'Standalone mode
            folder_path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & _
            "\Tortenix\" & "Tortenix.Insight"
        End If

        Dim oDialog As New OpenFileDialog
        oDialog.Filter = "Templates|*.tplx"
        oDialog.InitialDirectory = folder_path & "\SavedDefinitions"

        If oDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

        End If

    End Sub
    ''' <summary>
    ''' The form-name field and its label are shown only for the new-form option, the only option
    ''' that uses the name.
    ''' </summary>
    Private Sub rdoNewForm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNewForm.CheckedChanged
        If rdoNewForm.Checked Then
            txtFormName.Visible = True
            lblFormName.Visible = True
        Else
            txtFormName.Visible = False
            lblFormName.Visible = False
        End If

    End Sub

    Private Sub rdoExistingForm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoExistingForm.CheckedChanged
        If rdoExistingForm.Checked Then
            Me.pnlExistingForm.Visible = True
        Else
            Me.pnlExistingForm.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This handler hides the existing-form panel; the rdoExistingForm handler also hides it
    ''' whenever that option is unchecked.
    ''' </summary>
    Private Sub rdoDocumentManager_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoDocumentManager.CheckedChanged
        Me.pnlExistingForm.Visible = False

    End Sub

    ''' <summary>
    ''' The start folder depends on the runtime. Under the dashboard runtime it is the product key
    ''' folder under common application data, and in stand-alone mode it is a fixed folder. Either
    ''' way the dialog opens in its SavedDefinitions subfolder. Picking a file only fills the path;
    ''' the design is opened later by the Next handler.
    ''' </summary>
    Private Sub btnExistingForm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExistingForm.Click

        Dim folder_path As String
        If CoreV4.Common.DashboardBaseAssembly IsNot Nothing Then
            'Dashboard runtime
            folder_path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & _
               "\Tortenix\" & CoreV4.Common.Product.Key
        Else
            'Standalone mode
            folder_path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & _
            "\Tortenix\" & "Tortenix.Insight"
        End If


        Dim oDialog As New OpenFileDialog
        oDialog.Filter = "Forms|*.ltrx"
        oDialog.InitialDirectory = folder_path & "\SavedDefinitions"

        If oDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtExistingForm.Text = oDialog.FileName
        End If

    End Sub

    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

End Class
