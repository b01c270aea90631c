Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4

''' <summary>
''' The document panel that a data collection tab or a template holds: it shows a
''' TortenixDocument (a ReportDocument or LabelDocument) as pages, one section at a time, and
''' switches to the ReportDesigner to edit a report's design. tcMode holds the "Report" view and
''' the "ReportDefinitionDesign" designer; SplitContainer1 holds the section list (Panel1) and the
''' page preview (Panel2).
''' </summary>
Public Class AnalysisDocument
    Inherits System.Windows.Forms.UserControl

    Public Enum DocumentViewTypeEnum
        View
        EditDesign
    End Enum

#Region " Events "
    Public Event DefinitionDesignModified(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event DefinitionDesignSelectionChanged(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)
    Public Event DefinitionDesignToolboxItemSelected(ByVal Sender As Object, ByVal e As DesignUIToolBoxItemSelected_EventArgs)
    Public Event DefinitionDesignUIElementMouseOver(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementMouseOver_EventArgs)
    Public Event PrintProgress(ByVal Sender As Object, ByVal e As PrintDocument_EventArgs)
    Public Event CurrentPageChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
#End Region

#Region " Controls "
    Friend WithEvents tcMode As UltraTabControl
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents lstSections As ListBox
    Friend WithEvents PrintPreviewControl As InsightPrintPreviewControl
    Friend WithEvents ReportDesigner As ReportDesigner
    Private WithEvents m_PrintDocument As System.Drawing.Printing.PrintDocument
#End Region

#Region " Variables "
    Private m_TortenixDocument As ITortenixDocument
    Private m_PageSettings As PageSettings
    Private m_CurrentSection As Integer
    Private m_MouseAction As String = ""
    ''' <summary>
    ''' The pages the print document hands out, in order, and the next one to print.
    ''' </summary>
    Private m_PrintPages As New List(Of InsightRenderPage)
    Private m_PrintPageIndex As Integer
    Private m_PrintName As String = ""
#End Region

#Region " Properties "
    Private m_DataSource As Object

    ''' <summary>
    ''' The data the document is written from; new data asks for the document to be written
    ''' again.
    ''' </summary>
    Public Property DataSource As Object
        Get
            Return m_DataSource
        End Get
        Set(value As Object)
            m_DataSource = value
            RefreshRequired = True
        End Set
    End Property
    Public Property dsSchemaInfo As DataSet
    ''' <summary>
    ''' Row filter applied to the first table when the document is generated.
    ''' </summary>
    Public Property Filter As String = ""
    Public Property ModifiedDesign As Boolean
    ''' <summary>
    ''' Set when the data or the design changed since the document was last generated.
    ''' </summary>
    Public Property RefreshRequired As Boolean = True

    ''' <summary>
    ''' One entry per generated section, in the order the document wrote them.
    ''' </summary>
    Public ReadOnly Property AnalysisDocumentList As New List(Of AnalysisDocumentData)

    Public Property TortenixDocument As ITortenixDocument
        Get
            Return m_TortenixDocument
        End Get
        Set(value As ITortenixDocument)
            If TypeOf m_TortenixDocument Is ReportDocument Then
                RemoveHandler DirectCast(m_TortenixDocument, ReportDocument).DocumentGenerated, AddressOf TortenixDocument_DocumentGenerated
                RemoveHandler DirectCast(m_TortenixDocument, ReportDocument).Progress, AddressOf TortenixDocument_Progress
            ElseIf TypeOf m_TortenixDocument Is LabelDocument Then
                RemoveHandler DirectCast(m_TortenixDocument, LabelDocument).DocumentGenerated, AddressOf TortenixDocument_DocumentGenerated
                RemoveHandler DirectCast(m_TortenixDocument, LabelDocument).Progress, AddressOf TortenixDocument_Progress
            End If
            m_TortenixDocument = value
            If TypeOf value Is ReportDocument Then
                AddHandler DirectCast(value, ReportDocument).DocumentGenerated, AddressOf TortenixDocument_DocumentGenerated
                AddHandler DirectCast(value, ReportDocument).Progress, AddressOf TortenixDocument_Progress
            ElseIf TypeOf value Is LabelDocument Then
                AddHandler DirectCast(value, LabelDocument).DocumentGenerated, AddressOf TortenixDocument_DocumentGenerated
                AddHandler DirectCast(value, LabelDocument).Progress, AddressOf TortenixDocument_Progress
            End If
            RefreshRequired = True
        End Set
    End Property

    Public Property PageSettings As PageSettings
        Get
            If m_PageSettings Is Nothing Then m_PageSettings = New PageSettings()
            Return m_PageSettings
        End Get
        Set(value As PageSettings)
            m_PageSettings = value
        End Set
    End Property

    Public Property DocumentViewType As DocumentViewTypeEnum
        Get
            If tcMode.SelectedTab IsNot Nothing AndAlso tcMode.SelectedTab.Key = "ReportDefinitionDesign" Then Return DocumentViewTypeEnum.EditDesign
            Return DocumentViewTypeEnum.View
        End Get
        Set(value As DocumentViewTypeEnum)
            If value = DocumentViewTypeEnum.EditDesign Then
                ' Only report designs (reports, letters, forms, templates) have a designer.
                If Not TypeOf TortenixDocument Is ReportDocument Then Exit Property
                If ReportDesigner Is Nothing Then
                    ReportDesigner = New ReportDesigner()
                    ReportDesigner.Dock = DockStyle.Fill
                    tcMode.Tabs("ReportDefinitionDesign").TabPage.Controls.Add(ReportDesigner)
                    ReportDesigner.LoadDesign(DirectCast(TortenixDocument, ReportDocument).Design, DataSource)
                End If
                tcMode.Tabs("ReportDefinitionDesign").Selected = True
            Else
                tcMode.Tabs("Report").Selected = True
                If RefreshRequired Then Display()
            End If
        End Set
    End Property

    ''' <summary>
    ''' True when the document was written as more than one section, one per section band value.
    ''' </summary>
    Public ReadOnly Property IndividualSections As Boolean
        Get
            Return AnalysisDocumentList.Count > 1
        End Get
    End Property

    Public Property ShowNavigation As Boolean
        Get
            Return Not SplitContainer1.Panel1Collapsed
        End Get
        Set(value As Boolean)
            SplitContainer1.Panel1Collapsed = Not value
        End Set
    End Property

    ''' <summary>
    ''' The first page shown, counted from 1 within the current section.
    ''' </summary>
    Public ReadOnly Property CurrentPage As Integer
        Get
            Return PrintPreviewControl.StartPage + 1
        End Get
    End Property

    Public ReadOnly Property PageCount As Integer
        Get
            Dim Section As AnalysisDocumentData = CurrentSectionData()
            If Section Is Nothing OrElse Section.FixedDocument Is Nothing Then Return 0
            Return Section.FixedDocument.Pages.Count
        End Get
    End Property

    Public ReadOnly Property isPrevPage As Boolean
        Get
            Return CurrentPage > 1
        End Get
    End Property

    Public ReadOnly Property isNextPage As Boolean
        Get
            Return CurrentPage < PageCount
        End Get
    End Property

    Public ReadOnly Property isPreviousSection As Boolean
        Get
            Return m_CurrentSection > 0
        End Get
    End Property

    Public ReadOnly Property isNextSection As Boolean
        Get
            Return m_CurrentSection < AnalysisDocumentList.Count - 1
        End Get
    End Property
#End Region

#Region " Constructor "
    Public Sub New(ByVal DocumentName As String)
        Me.Name = DocumentName

        Me.SuspendLayout()
        tcMode = New UltraTabControl()
        tcMode.Dock = DockStyle.Fill
        Dim ReportTab As UltraTab = tcMode.Tabs.Add("Report", "Document")
        tcMode.Tabs.Add("ReportDefinitionDesign", "Design")

        SplitContainer1 = New SplitContainer()
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.SplitterDistance = 150
        SplitContainer1.Panel1Collapsed = True

        lstSections = New ListBox()
        lstSections.Dock = DockStyle.Fill
        lstSections.IntegralHeight = False
        SplitContainer1.Panel1.Controls.Add(lstSections)

        m_PrintDocument = New System.Drawing.Printing.PrintDocument()
        PrintPreviewControl = New InsightPrintPreviewControl()
        PrintPreviewControl.Dock = DockStyle.Fill
        PrintPreviewControl.UseAntiAlias = True
        SplitContainer1.Panel2.Controls.Add(PrintPreviewControl)

        ReportTab.TabPage.Controls.Add(SplitContainer1)
        Me.Controls.Add(tcMode)
        ReportTab.Selected = True
        Me.ResumeLayout()
    End Sub
#End Region

#Region " Display "
    ''' <summary>
    ''' Writes the document from the current data source and shows its first section.
    ''' </summary>
    Public Sub Display()
        AnalysisDocumentList.Clear()
        m_CurrentSection = 0

        Me.Cursor = Cursors.WaitCursor
        Try
            If TypeOf TortenixDocument Is ReportDocument Then
                Dim Document As ReportDocument = DirectCast(TortenixDocument, ReportDocument)
                ' A report read by a query waits for its data; it is written once the data is read.
                If DataSource Is Nothing AndAlso Document.Design.isReport AndAlso Document.Design.asReport.SQL <> "" Then Exit Sub
                If Document.Design.isTemplate Then
                    If Document.GenerateTemplate() Then Document.WriteTemplate()
                Else
                    Dim MasterRecords As Integer
                    If Document.GenerateReport(DataSource, Filter, MasterRecords) Then
                        Dim Errors As New Dictionary(Of String, String)
                        Document.WritePages(MasterRecords, Errors)
                        If Errors.Count <> 0 Then
                            CoreFunctions.ShowErrorMessage(String.Join(vbCrLf, Errors.Keys), "Display Document")
                        End If
                    End If
                End If
            ElseIf TypeOf TortenixDocument Is LabelDocument Then
                Dim SchemaTable As DataTable = Nothing
                If dsSchemaInfo IsNot Nothing AndAlso dsSchemaInfo.Tables.Count <> 0 Then SchemaTable = dsSchemaInfo.Tables(0)
                DirectCast(TortenixDocument, LabelDocument).GenerateLabels(DataSource, Filter, "", SchemaTable)
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try

        RefreshRequired = False
        RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs("Document Complete", 0))

        lstSections.Items.Clear()
        For Each Section As AnalysisDocumentData In AnalysisDocumentList
            lstSections.Items.Add(If(String.IsNullOrEmpty(Section.SectionName), "Section " & Section.SectionNo, Section.SectionName))
        Next

        tcMode.Tabs("Report").Selected = True
        ShowSection(0)
    End Sub

    Private Sub TortenixDocument_DocumentGenerated(ByVal Sender As Object, ByVal e As EventArgs)
        Dim Section As AnalysisDocumentData = DirectCast(e, GenerateReport_EventArgs).AnalysisDocumentData
        If Section Is Nothing Then Exit Sub
        Section.DocumentName = TortenixDocument.DocumentName
        ' A section with an e-mail address is published by e-mail, any other is printed.
        If Section.PublishMethod = 0 Then
            Section.PublishMethod = If(String.IsNullOrEmpty(Section.PublishEmail), Common.PublishMethodEnum.Print, Common.PublishMethodEnum.Email)
        End If
        AnalysisDocumentList.Add(Section)
    End Sub

    Private Sub TortenixDocument_Progress(ByVal Sender As Object, ByVal e As ProgressReport_EventArgs)
        Dim StageName As String
        Select Case e.Stage
            Case 1 : StageName = "Reading Records"
            Case 2 : StageName = "Writing Pages"
            Case 3 : StageName = "Publishing Sections"
            Case Else : StageName = "Completing Document"
        End Select
        RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs(StageName, e.StagePercentage))
    End Sub

    Private Function CurrentSectionData() As AnalysisDocumentData
        If m_CurrentSection < 0 OrElse m_CurrentSection >= AnalysisDocumentList.Count Then Return Nothing
        Return AnalysisDocumentList(m_CurrentSection)
    End Function

    Private Sub ShowSection(ByVal SectionIndex As Integer)
        If AnalysisDocumentList.Count = 0 Then
            m_CurrentSection = 0
            m_PrintPages = New List(Of InsightRenderPage)
        Else
            m_CurrentSection = Math.Max(0, Math.Min(SectionIndex, AnalysisDocumentList.Count - 1))
            m_PrintPages = New List(Of InsightRenderPage)(AnalysisDocumentList(m_CurrentSection).FixedDocument.Pages)
            If lstSections.SelectedIndex <> m_CurrentSection Then lstSections.SelectedIndex = m_CurrentSection
        End If
        m_PrintName = TortenixDocument.DocumentName
        PrintPreviewControl.Document = m_PrintDocument
        Try
            PrintPreviewControl.InvalidatePreview()
        Catch ex As Exception
            ' A preview needs a printer's settings; without any the pages are still printable
            ' to files.
        End Try
        PrintPreviewControl.StartPage = 0
        RaiseEvent CurrentPageChanged(Me, New EventArgs)
    End Sub

    Private Sub lstSections_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSections.SelectedIndexChanged
        If lstSections.SelectedIndex >= 0 AndAlso lstSections.SelectedIndex <> m_CurrentSection Then ShowSection(lstSections.SelectedIndex)
    End Sub
#End Region

#Region " Printing "
    Private Sub m_PrintDocument_BeginPrint(sender As Object, e As PrintEventArgs) Handles m_PrintDocument.BeginPrint
        m_PrintPageIndex = 0
        m_PrintDocument.DocumentName = m_PrintName
        m_PrintDocument.DefaultPageSettings = PageSettings
    End Sub

    Private Sub m_PrintDocument_PrintPage(sender As Object, e As PrintPageEventArgs) Handles m_PrintDocument.PrintPage
        If m_PrintPageIndex < m_PrintPages.Count Then
            ' Pages are laid out in 1/96 inch; the printer's graphics work in 1/100 inch.
            e.Graphics.ScaleTransform(100.0F / 96.0F, 100.0F / 96.0F)
            NewRenderer().DrawPage(e.Graphics, m_PrintPages(m_PrintPageIndex))
            If m_PrintPages.Count > 0 Then RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs(m_PrintName, CInt(((m_PrintPageIndex + 1) / m_PrintPages.Count) * 100)))
        End If
        m_PrintPageIndex += 1
        e.HasMorePages = m_PrintPageIndex < m_PrintPages.Count
    End Sub

    Private Sub m_PrintDocument_EndPrint(sender As Object, e As PrintEventArgs) Handles m_PrintDocument.EndPrint
        RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs(m_PrintName, 0))
    End Sub

    Private Function NewRenderer() As InsightRenderGraphics
        Return New InsightRenderGraphics(AddressOf GetReportImage)
    End Function

    ''' <summary>
    ''' Report images are held by the design (and its template) as encoded bytes, keyed by name.
    ''' </summary>
    Private Function GetReportImage(ByVal ImageKey As String) As Image
        If Not TypeOf TortenixDocument Is ReportDocument OrElse String.IsNullOrEmpty(ImageKey) Then Return Nothing
        Dim Document As ReportDocument = DirectCast(TortenixDocument, ReportDocument)
        Dim Designs As New List(Of InsightReportShared)
        If Document.Report IsNot Nothing Then Designs.Add(Document.Report)
        Designs.Add(Document.Design)
        For Each Design As InsightReportShared In Designs
            If Design IsNot Nothing AndAlso Design.AvailableImages.ContainsKey(ImageKey) AndAlso Design.AvailableImages(ImageKey).ImageArray IsNot Nothing Then
                Using ms As New IO.MemoryStream(Design.AvailableImages(ImageKey).ImageArray)
                    Return New Bitmap(Image.FromStream(ms))
                End Using
            End If
        Next
        Return Nothing
    End Function

    Private Sub PrintPages(ByVal Pages As List(Of InsightRenderPage), ByVal PrintName As String, ByVal ShowDialog As Boolean)
        If Pages.Count = 0 Then Exit Sub
        Dim Previous As List(Of InsightRenderPage) = m_PrintPages
        m_PrintPages = Pages
        m_PrintName = PrintName
        Try
            If ShowDialog Then
                Using dlg As New PrintDialog()
                    dlg.Document = m_PrintDocument
                    dlg.UseEXDialog = True
                    If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                End Using
            End If
            m_PrintDocument.PrintController = New InsightPrintController
            m_PrintDocument.Print()
        Finally
            m_PrintPages = Previous
        End Try
    End Sub

    Public Sub PrintSection()
        Dim Section As AnalysisDocumentData = CurrentSectionData()
        If Section Is Nothing Then Exit Sub
        PrintPages(New List(Of InsightRenderPage)(Section.FixedDocument.Pages), TortenixDocument.DocumentName, True)
    End Sub

    Public Sub PrintAllSections()
        Dim Pages As New List(Of InsightRenderPage)
        For Each Section As AnalysisDocumentData In AnalysisDocumentList
            Pages.AddRange(Section.FixedDocument.Pages)
        Next
        PrintPages(Pages, TortenixDocument.DocumentName, True)
    End Sub

    ''' <summary>
    ''' Prints, in one run, every section that is to be published on paper, and marks them
    ''' printed.
    ''' </summary>
    Public Sub PrintPublishToPrintSections()
        Dim Pages As New List(Of InsightRenderPage)
        Dim Printed As New List(Of AnalysisDocumentData)
        For Each Section As AnalysisDocumentData In AnalysisDocumentList
            If Section.PublishMethod = Common.PublishMethodEnum.Print AndAlso Section.PublishStatus <> AnalysisDocumentData.PublishStatusEnum.PublishedPrint Then
                Pages.AddRange(Section.FixedDocument.Pages)
                Printed.Add(Section)
            End If
        Next
        If Pages.Count = 0 Then Exit Sub
        PrintPages(Pages, TortenixDocument.DocumentName, True)
        For Each Section As AnalysisDocumentData In Printed
            Section.PublishStatus = AnalysisDocumentData.PublishStatusEnum.PublishedPrint
            Section.PublishResults = "Printed"
        Next
    End Sub

    ''' <summary>
    ''' The section at this position of AnalysisDocumentList as a report of page pictures, ready to
    ''' be published as a PDF.
    ''' </summary>
    Public Function CreateDocument(ByVal SectionNo As Integer) As Infragistics.Documents.Reports.Report.Report
        Dim DocumentReport As New Infragistics.Documents.Reports.Report.Report
        Dim Renderer As InsightRenderGraphics = NewRenderer()
        For Each Page As InsightRenderPage In AnalysisDocumentList(SectionNo).FixedDocument.Pages
            DocumentReport.AddPage(Renderer.DrawPageBitmap(Page))
        Next
        Return DocumentReport
    End Function
#End Region

#Region " Saving "
    Private Function SectionFileName(ByVal Section As AnalysisDocumentData) As String
        Dim Name As String = TortenixDocument.DocumentName
        If IndividualSections Then Name &= " - " & If(String.IsNullOrEmpty(Section.SectionName), CStr(Section.SectionNo), Section.SectionName)
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            Name = Name.Replace(c, "_"c)
        Next
        Return Name & ".pdf"
    End Function

    Public Sub SaveSection()
        Dim Section As AnalysisDocumentData = CurrentSectionData()
        If Section Is Nothing Then Exit Sub
        Using dlg As New SaveFileDialog()
            dlg.Filter = "PDF Documents|*.pdf"
            dlg.FileName = SectionFileName(Section)
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            CreateDocument(m_CurrentSection).Publish(dlg.FileName, Infragistics.Documents.Reports.Report.FileFormat.PDF)
        End Using
    End Sub

    ''' <summary>
    ''' Saves each section as its own PDF file in the folder chosen.
    ''' </summary>
    Public Sub SaveAllSections()
        If AnalysisDocumentList.Count = 0 Then Exit Sub
        Using dlg As New FolderBrowserDialog()
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            For i As Integer = 0 To AnalysisDocumentList.Count - 1
                CreateDocument(i).Publish(IO.Path.Combine(dlg.SelectedPath, SectionFileName(AnalysisDocumentList(i))), Infragistics.Documents.Reports.Report.FileFormat.PDF)
                RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs("Saving Sections", CInt(((i + 1) / AnalysisDocumentList.Count) * 100)))
            Next
            RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs("Sections Saved", 0))
        End Using
    End Sub

    Private Function DefinitionFilter() As String
        If TypeOf TortenixDocument Is LabelDocument Then Return "Label Definitions|*.lblx"
        Dim Design As InsightReportShared = DirectCast(TortenixDocument, ReportDocument).Design
        If Design.isTemplate Then Return "Templates|*.tplx"
        Select Case Design.ReportLayoutType
            Case ReportTypes.ReportLayoutTypeEnum.Letter : Return "Letter Definitions|*.ltrx"
            Case ReportTypes.ReportLayoutTypeEnum.Form : Return "Form Definitions|*.frmx"
            Case Else : Return "Report Definitions|*.rptx"
        End Select
    End Function

    Private Sub WriteDefinition(ByVal FileName As String)
        If TypeOf TortenixDocument Is LabelDocument Then
            DirectCast(TortenixDocument, LabelDocument).SaveDesign(FileName)
        Else
            Dim rs As New ReportSerialiser
            rs.SaveDesign(FileName, DirectCast(TortenixDocument, ReportDocument).Design)
        End If
        DirectCast(TortenixDocument, TortenixDocumentBase).DesignFileName = FileName
        ModifiedDesign = False
    End Sub

    ''' <summary>
    ''' Saves the design to the file it came from; a design with no file asks for one.
    ''' </summary>
    Public Function SaveDefinition() As DialogResult
        Dim FileName As String = DirectCast(TortenixDocument, TortenixDocumentBase).DesignFileName
        If FileName = "" Then Return SaveDefinitionAs()
        WriteDefinition(FileName)
        Return DialogResult.OK
    End Function

    Public Function SaveDefinitionAs() As DialogResult
        Using dlg As New SaveFileDialog()
            dlg.Filter = DefinitionFilter()
            dlg.FileName = TortenixDocument.DocumentName
            If AnalysisBase.StandAloneMode Then
                dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
            Else
                dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key
            End If
            Dim Result As DialogResult = dlg.ShowDialog()
            If Result = DialogResult.OK Then WriteDefinition(dlg.FileName)
            Return Result
        End Using
    End Function
#End Region

#Region " E-mail "
    ''' <summary>
    ''' Sends the section as a PDF to its publish e-mail address; gives the result text.
    ''' </summary>
    Private Function EmailSectionNo(ByVal SectionIndex As Integer) As String
        Dim Section As AnalysisDocumentData = AnalysisDocumentList(SectionIndex)
        If String.IsNullOrEmpty(Section.PublishEmail) Then Return "No email address supplied"
        If Common.curSMTPSettings Is Nothing Then
            Common.curSMTPSettings = New SMTPSettings
            Common.curSMTPSettings.GetSettingsNoValidation()
        End If
        Using File As New IO.MemoryStream()
            CreateDocument(SectionIndex).Publish(File, Infragistics.Documents.Reports.Report.FileFormat.PDF)
            File.Position = 0
            Dim Attachment As New System.Net.Mail.Attachment(File, SectionFileName(Section))
            Dim ErrorMessage As String = ""
            Dim Mail As New Tortenix.CoreV4.Mail
            If Mail.SendMail(Common.curSMTPSettings.SMTPUserEmail, Section.PublishEmail, "", "", Section.DocumentName, "", "", Section.DocumentName, ErrorMessage, Section.ContactID, Nothing, Nothing, New System.Net.Mail.Attachment() {Attachment}) Then
                Section.PublishStatus = AnalysisDocumentData.PublishStatusEnum.PublishedEmail
                Section.PublishResults = "Successful"
            Else
                Section.PublishResults = "Failed - " & ErrorMessage
            End If
            Return Section.PublishResults
        End Using
    End Function

    Public Sub EmailSection()
        If CurrentSectionData() Is Nothing Then Exit Sub
        CoreFunctions.ShowMessage(EmailSectionNo(m_CurrentSection), "Email Section")
    End Sub

    Public Sub EmailAllSections()
        Dim Failed As New Text.StringBuilder
        For i As Integer = 0 To AnalysisDocumentList.Count - 1
            Dim Result As String = EmailSectionNo(i)
            If Result <> "Successful" Then Failed.AppendLine(AnalysisDocumentList(i).SectionName & " - " & Result)
            RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs("Emailing Sections", CInt(((i + 1) / AnalysisDocumentList.Count) * 100)))
        Next
        RaiseEvent PrintProgress(Me, New PrintDocument_EventArgs("Emailing Complete", 0))
        If Failed.Length <> 0 Then CoreFunctions.ShowErrorMessage(Failed.ToString, "Email All Sections")
    End Sub
#End Region

#Region " Sections and Pages "
    Public Sub FirstSection()
        ShowSection(0)
    End Sub
    Public Sub LastSection()
        ShowSection(AnalysisDocumentList.Count - 1)
    End Sub
    Public Sub NextSection()
        If isNextSection Then ShowSection(m_CurrentSection + 1)
    End Sub
    Public Sub PreviousSection()
        If isPreviousSection Then ShowSection(m_CurrentSection - 1)
    End Sub

    Public Sub SetPageNo(ByVal PageNo As Integer)
        PrintPreviewControl.StartPage = Math.Max(0, Math.Min(PageNo, PageCount) - 1)
        RaiseEvent CurrentPageChanged(Me, New EventArgs)
    End Sub
    Public Sub FirstPage()
        SetPageNo(1)
    End Sub
    Public Sub LastPage()
        SetPageNo(PageCount)
    End Sub
    Public Sub NextPage()
        SetPageNo(CurrentPage + 1)
    End Sub
    Public Sub PrevPage()
        SetPageNo(CurrentPage - 1)
    End Sub

    Public Sub SetColumnsAndRows(ByVal PagesAcross As Integer, ByVal PagesDown As Integer)
        PrintPreviewControl.Columns = Math.Max(1, PagesAcross)
        PrintPreviewControl.Rows = Math.Max(1, PagesDown)
    End Sub

    ''' <summary>
    ''' "Continuous" shows the pages one under another; "RangeofPages" one page at a time (or the
    ''' grid SetColumnsAndRows chose).
    ''' </summary>
    Public Sub SetPageDisplayMode(ByVal Mode As String)
        Select Case Mode
            Case "Continuous"
                SetColumnsAndRows(1, Math.Max(1, Math.Min(PageCount, 3)))
            Case "RangeofPages"
                SetColumnsAndRows(1, 1)
        End Select
    End Sub

    ''' <summary>
    ''' What a click on the pages does: "ZoomIn" and "ZoomOut" zoom, the others leave the pages
    ''' as they are.
    ''' </summary>
    Public Sub SetMouseAction(ByVal Action As String)
        m_MouseAction = Action
    End Sub

    Private Sub PrintPreviewControl_MouseClick(sender As Object, e As MouseEventArgs) Handles PrintPreviewControl.MouseClick
        Select Case m_MouseAction
            Case "ZoomIn" : ZoomIn()
            Case "ZoomOut" : ZoomOut()
        End Select
    End Sub

    ''' <summary>
    ''' "WholePage" fits a page; "PageWidth" fits the page's width and "MarginWidth" the width
    ''' between its margins; anything else is a percentage such as "150%".
    ''' </summary>
    Public Sub SetZoom(ByVal Zoom As String)
        Dim PageWidth As Double = 816
        Dim Margins As Double = 0
        If TypeOf TortenixDocument Is ReportDocument AndAlso DirectCast(TortenixDocument, ReportDocument).Design IsNot Nothing Then
            With DirectCast(TortenixDocument, ReportDocument).Design
                PageWidth = .PageWidth
                Margins = .LeftMargin + .RightMargin
            End With
        End If
        Dim Available As Double = Math.Max(50, PrintPreviewControl.ClientSize.Width - 20)
        Select Case Zoom
            Case "WholePage"
                PrintPreviewControl.AutoZoom = True
            Case "PageWidth"
                PrintPreviewControl.Zoom = Available / PageWidth
            Case "MarginWidth"
                PrintPreviewControl.Zoom = Available / Math.Max(50, PageWidth - Margins)
            Case Else
                Dim Percent As Double
                If Double.TryParse(Zoom.Replace("%", "").Trim, Percent) AndAlso Percent > 0 Then PrintPreviewControl.Zoom = Percent / 100
        End Select
    End Sub

    Public Sub ZoomIn()
        If PrintPreviewControl.CanZoomIn Then PrintPreviewControl.Zoom = Math.Min(InsightPrintPreviewControl.MaxZoom, PrintPreviewControl.Zoom * 1.25)
    End Sub

    Public Sub ZoomOut()
        If PrintPreviewControl.CanZoomOut Then PrintPreviewControl.Zoom = Math.Max(InsightPrintPreviewControl.MinZoom, PrintPreviewControl.Zoom / 1.25)
    End Sub
#End Region

#Region " Designer Events "
    Private Sub ReportDesigner_Modified(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ReportDesigner.Modified
        ModifiedDesign = True
        RefreshRequired = True
        RaiseEvent DefinitionDesignModified(Me, e)
    End Sub
    Private Sub ReportDesigner_SelectedObjectsChanged(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs) Handles ReportDesigner.SelectedObjectsChanged
        RaiseEvent DefinitionDesignSelectionChanged(Sender, e)
    End Sub
    Private Sub ReportDesigner_ToolboxItemSelected(ByVal Sender As Object, ByVal e As DesignUIToolBoxItemSelected_EventArgs) Handles ReportDesigner.ToolboxItemSelected
        RaiseEvent DefinitionDesignToolboxItemSelected(Sender, e)
    End Sub
    Private Sub ReportDesigner_UIElementMouseOver(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementMouseOver_EventArgs) Handles ReportDesigner.UIElementMouseOver
        RaiseEvent DefinitionDesignUIElementMouseOver(Sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' Windows Forms' page preview, which tells whether it can zoom further.
    ''' </summary>
    Public Class InsightPrintPreviewControl
        Inherits System.Windows.Forms.PrintPreviewControl

        Friend Const MinZoom As Double = 0.1
        Friend Const MaxZoom As Double = 5

        Public ReadOnly Property CanZoomIn As Boolean
            Get
                Return Zoom < MaxZoom
            End Get
        End Property

        Public ReadOnly Property CanZoomOut As Boolean
            Get
                Return Zoom > MinZoom
            End Get
        End Property
    End Class

End Class
