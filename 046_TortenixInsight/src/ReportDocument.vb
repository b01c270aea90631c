' Turns an Insight report design into rendered page documents in two passes. The design comes from
' a Define method or from OpenDesign. GenerateReport compiles it, builds the generated report
' m_Report and walks the data rows. ProcessDataRecords and ProcessBandValueChanged open a new
' generated band whenever a grouping value changes, and they evaluate fields at the GenerateReport
' stage. WritePages then finds the section band level and lets ProcessDetailBands recurse through
' the generated tree, placing areas with AddReportArea and breaking pages with NewPage. Shape
' drawings, hide-if-duplicated values and page and section counters are shared fields, so
' GenerateReport must run before WritePages.
Imports System.IO
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Media
Imports System.Xml
Imports Tortenix.CoreV4

Partial Public Class ReportDocument
    Inherits TortenixDocumentBase
    Implements ITortenixDocument

    ''' <summary>
    ''' The design definition that every other routine reads through Design. Each Define method and
    ''' each OpenDesign overload replaces it with a new object, so anything derived from the old
    ''' design must be rebuilt afterwards.
    ''' </summary>
    Private m_DesignReport As InsightReportShared
    ''' <summary>
    ''' The generated report, built from the design by GenerateReport or GenerateTemplate. The
    ''' layout pass reads it through Report, so WritePages and WriteTemplate depend on one of those
    ''' having run first; otherwise it is Nothing.
    ''' </summary>
    Private m_Report As InsightReport

    ''' <summary>
    ''' Cleared at the start of GenerateReport and GenerateTemplate. ProcessDataRecords tests it
    ''' after each record and returns False as soon as it is True, leaving the generated bands built
    ''' so far in place.
    ''' </summary>
    Private Abort As Boolean
    ''' <summary>
    ''' Page counter. NewPage increments it and stamps it on each page it creates. WritePages and
    ''' WriteTemplate set it to zero, and ProcessDetailBands zeroes it again after each section
    ''' document is raised, so every document numbers its pages from 1.
    ''' </summary>
    Private PageNo As Int32
    ''' <summary>
    ''' Shapes whose bottom lies in a later sub-area than the one they were drawn in. Each entry is
    ''' stretched when its bottom sub-area is laid out, cut off at the page end by NewPage, and
    ''' redrawn at the top of the next page while it is still open.
    ''' </summary>
    Private ShapeDrawings As List(Of ShapeDrawing)
    ''' <summary>
    ''' Counts the per-section publish documents built in ProcessDetailBands. It rises only in the
    ''' branch that has a section band column, and the first increment triggers progress stage 3.
    ''' </summary>
    Private SectionNo As Integer
    ''' <summary>
    ''' Running count of detail areas laid out across all segments. It is divided by MasterRecords
    ''' to give the stage-2 progress percentage.
    ''' </summary>
    Private ProcessedCount As Integer
    ''' <summary>
    ''' Created on first use and then reused to turn RTF into plain text, by assigning Rtf and
    ''' reading Text back. Both EvaluateField and GetEmbeddedValues use it.
    ''' </summary>
    Private Rtfconverter As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' The outer key is the band level passed down the layout recursion, the inner key the field
    ''' name, and the value the text last shown. ClearFollowingDuplicationValues empties a level and
    ''' every deeper one after each header and footer, so a repeated value is shown again once a new
    ''' group starts.
    ''' </summary>
    Private ListOfPrevValues As Dictionary(Of Integer, Dictionary(Of String, String)) 'Used to stores the previous data value for hide if duplicated fields

    ''' <summary>
    ''' Keyed by a fixed name per missing publish column, so a column absent from the data set is
    ''' reported once no matter how many bands are created. The grouped path of ProcessDataRecords
    ''' shows every entry when it finishes.
    ''' </summary>
    Private ListOfErrors As New Dictionary(Of String, String)
    ''' <summary>
    ''' Holds the dictionary handed to WritePages, so entries added here are seen by that caller.
    ''' AddReportArea keys it by exception message, recording each distinct drawing failure once
    ''' together with where it happened.
    ''' </summary>
    Private mErrorMessage As Dictionary(Of String, String)

    ''' <summary>
    ''' Raised with a stage number in the first argument: 1 per record in ProcessDataRecords, 2 per
    ''' detail in ProcessDetailBands, 3 when the first section document is finished, and 4 when
    ''' WritePages ends.
    ''' </summary>
    Public Event Progress(ByVal sender As Object, ByVal e As ProgressReport_EventArgs)
    ''' <summary>
    ''' Raised with the whole design after a successful OpenDesign. During layout it is raised with
    ''' each segment, segment header and detail just before that object is drawn, so a handler sees
    ''' each object at the moment it is processed.
    ''' </summary>
    Public Event ProcessReportObject(ByVal sender As Object, ByVal e As ProcessReportObject_EventArgs)
    ''' <summary>
    ''' Raised once per finished render document, with the document as sender and its
    ''' AnalysisDocumentData inside the event arguments. WriteTemplate raises it once for its single
    ''' page.
    ''' </summary>
    Public Event DocumentGenerated(Sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised only by GetPublishData; a handler answers by changing DataObject on the arguments.
    ''' </summary>
    Public Event InsightGetPublishData(sender As Object, e As InsightGetPublishData_EventArgs)

    ''' <summary>
    ''' Reads and writes the name of the design, so a design must exist first. On a new instance
    ''' m_DesignReport is Nothing, and either accessor then raises a NullReferenceException.
    ''' </summary>
    Public Property DocumentName As String Implements ITortenixDocument.DocumentName
        Get
            Return Design.Name
        End Get
        Set

            Design.Name = Value

        End Set
    End Property

    ''' <summary>
    ''' Fixed to Report for every instance, whatever layout type the loaded design uses.
    ''' </summary>
    Public ReadOnly Property TortenixDocumentType As ITortenixDocument.TortenixDocumentTypeEnum Implements ITortenixDocument.TortenixDocumentType
        Get
            Return ITortenixDocument.TortenixDocumentTypeEnum.Report
        End Get
    End Property

    ''' <summary>
    ''' Exposes the design as the shared base type. Callers reach report-only members through
    ''' asReport, as the Define methods do.
    ''' </summary>
    Public ReadOnly Property Design As InsightReportShared
        Get
            Return m_DesignReport
        End Get
    End Property

    ''' <summary>
    ''' Nothing until GenerateReport or GenerateTemplate has run.
    ''' </summary>
    Public ReadOnly Property Report As InsightReport
        Get
            Return m_Report
        End Get
    End Property


    Public ReadOnly Property DefaultFontFamilyName As String
        Get
            Return ReportTypes.ReportDefaultFontFamilyName
        End Get
    End Property

    ''' <summary>
    ''' Only the hide-if-duplicated store is created here. A design must be supplied by a Define
    ''' method or by OpenDesign before any other member is used, and ShapeDrawings stays Nothing
    ''' until WritePages or WriteTemplate runs.
    ''' </summary>
    Public Sub New()
        ListOfPrevValues = New Dictionary(Of Integer, Dictionary(Of String, String))
    End Sub

    ''' <summary>
    ''' Builds a listing design from scratch. It adds one sub-area to each of the page header, page
    ''' footer, header and footer, plus two local field definitions. The page header gets the title,
    ''' a business name and the date, and the page footer gets page numbers. Every added field
    ''' evaluates at the WriteReport stage.
    ''' </summary>
    Public Sub DefineDefaultReport(ReportTitle As String, Connection As Tortenix.Connector.Connection, SQL As String)
        m_DesignReport = New InsightReport(ReportTitle)

        ' Connection and SQL are set through asReport because they belong to the report form of
        ' the design, not to the shared base.
        Design.asReport.Connection = Connection
        Design.asReport.SQL = SQL
        Design.ReportLayoutType = ReportTypes.ReportLayoutTypeEnum.Listing
        ' Exactly one sub-area is added to each band here, because the lines that follow place all
        ' the default fields through SubAreas(0).
        Design.PageHeader.SubAreas.Add(New SubArea(Design.PageHeader))
        Design.PageFooter.SubAreas.Add(New SubArea(Design.PageFooter))
        Design.Header.SubAreas.Add(New SubArea(Design.Header))
        Design.Footer.SubAreas.Add(New SubArea(Design.Footer))

        'Add Project + Name Local Fields - Report Title, Business Name
        Design.asReport.LocalFieldDefinitions.Add("__ReportTitle", New LocalFieldDefinition(GetType(String), ReportTitle))
        ' Like the title definition before it, this definition is keyed by name; the LocalField
        ' objects below refer to these keys and start from the literal default given here.
        Design.asReport.LocalFieldDefinitions.Add("__ReportBusinessName", New LocalFieldDefinition(GetType(String), "Business Name"))

        ' The name and the definition key are both "__ReportTitle". The field is tied to the page
        ' header's first sub-area, so it is redrawn with every page header.
        Dim ReportTitleField As LocalField = New LocalField(Design.PageHeader.SubAreas(0), "__ReportTitle", GetType(String), "__ReportTitle", 0)
        ReportTitleField.VertOffset = 20
        ReportTitleField.Width = 400
        ReportTitleField.TextAlignment = TextAlignment.Center
        ReportTitleField.FontStyle = FontStyles.Normal
        ReportTitleField.FontWeight = FontWeights.Bold
        ' Centres the field on the page by integer division of the spare width. With a PageWidth
        ' of 800 and the width of 400 set just above, HorizOffset becomes (800 - 400) \ 2 = 200.
        ReportTitleField.HorizOffset = (Design.PageWidth - ReportTitleField.Width) \ 2
        ' EvaluateAreaFields only evaluates a BaseField whose EvaluateDuring matches the stage it
        ' is called for. These header fields are therefore filled while pages are written, not
        ' while records are read.
        ReportTitleField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
        Design.PageHeader.SubAreas(0).DisplayObjects.Add(ReportTitleField)

        Dim BusinessNameField As LocalField = New LocalField(Design.PageHeader.SubAreas(0), "__ReportBusinessName", GetType(String), "__ReportBusinessName", 0)
        BusinessNameField.Width = 200
        BusinessNameField.TextAlignment = TextAlignment.Right
        BusinessNameField.HorizontalAlignment = HorizontalAlignment.Right
        ' With right alignment, AddReportArea places the field at PageWidth - HorizOffset - Width,
        ' so HorizOffset is measured from the right page edge. A PageWidth of 800, a RightMargin
        ' of 40 and a Width of 200 put the left edge at 560.
        BusinessNameField.HorizOffset = Design.RightMargin
        BusinessNameField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
        Design.PageHeader.SubAreas(0).DisplayObjects.Add(BusinessNameField)

        ' A current-date special field with no Format. EvaluateField then renders today's date
        ' with the Medium Date named format.
        Dim CurrentDate As SpecialField = New SpecialField(Design.PageHeader.SubAreas(0), "__ReportDate", ReportTypes.SpecialFieldTypeEnum.CurrentDate)
        CurrentDate.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
        CurrentDate.TextAlignment = TextAlignment.Left
        Design.PageHeader.SubAreas(0).DisplayObjects.Add(CurrentDate)

        ' Header sub-area height in layout units. AddReportArea advances the page position by this
        ' fixed height unless the sub-area can grow.
        Design.PageHeader.SubAreas(0).Height = 50

        ' The page-number label is drawn empty. Once its section document is complete,
        ' ProcessDetailBands rewrites it from Format, because the total page count is not known
        ' until then.
        Dim PageNoField As SpecialField = New SpecialField(Design.PageFooter.SubAreas(0), "__PageNo", ReportTypes.SpecialFieldTypeEnum.PageNo)
        PageNoField.TextAlignment = TextAlignment.Right
        ' Matched case-insensitively in that rewrite, giving text such as "Page 2 of 5".
        PageNoField.Format = "Page # of #"
        PageNoField.HorizontalAlignment = HorizontalAlignment.Right
        PageNoField.HorizOffset = Design.RightMargin
        PageNoField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
        Design.PageFooter.SubAreas(0).DisplayObjects.Add(PageNoField)
        Design.PageFooter.SubAreas(0).Height = 30


    End Sub
    ''' <summary>
    ''' Sets up a form design with no query, so GenerateReport later sees no data source and
    ''' ProcessForm builds a single detail. All four bands are hidden with constant False formulas,
    ''' and no sub-areas are added here.
    ''' </summary>
    Public Sub DefineDefaultForm(Connection As Tortenix.Connector.Connection)
        m_DesignReport = New InsightReport("Letter")

        Design.asReport.Connection = Connection
        Design.asReport.SQL = ""
        Design.asReport.ReportLayoutType = ReportTypes.ReportLayoutTypeEnum.Form

        ' A BooleanFormula with a constant value replaces the visibility formula, so the band
        ' reports itself invisible for every row.
        Design.Header.Visible = New BooleanFormula(Design.Header, "Visible", False) 'Turn off bands
        Design.Footer.Visible = New BooleanFormula(Design.Footer, "Visible", False)
        Design.PageHeader.Visible = New BooleanFormula(Design.PageHeader, "Visible", False) 'Turn off standard page header and footer
        Design.PageFooter.Visible = New BooleanFormula(Design.PageFooter, "Visible", False)


    End Sub
    ''' <summary>
    ''' Sets up a letter design over the given query, with the band header and footer hidden and the
    ''' page header and footer shown. Unlike DefineDefaultReport, it adds no sub-areas or fields.
    ''' </summary>
    Public Sub DefineDefaultLetter(Connection As Tortenix.Connector.Connection, SQL As String)
        m_DesignReport = New InsightReport("Letter")

        Design.asReport.Connection = Connection
        Design.asReport.SQL = SQL
        Design.asReport.ReportLayoutType = ReportTypes.ReportLayoutTypeEnum.Letter

        Design.Header.Visible = New BooleanFormula(Design.Header, "Visible", False) 'Turn off band header and footer
        Design.Footer.Visible = New BooleanFormula(Design.Footer, "Visible", False)
        Design.PageHeader.Visible = New BooleanFormula(Design.PageHeader, "Visible", True)  'Turn on page header and footer
        Design.PageFooter.Visible = New BooleanFormula(Design.PageFooter, "Visible", True)

    End Sub
    ''' <summary>
    ''' Sets up a template design, which has no connection or query. Templates are generated by
    ''' GenerateTemplate and written by WriteTemplate, outside the data-driven path.
    ''' </summary>
    Public Sub DefineTemplate()

        m_DesignReport = New InsightReportTemplate
        Design.ReportLayoutType = ReportTypes.ReportLayoutTypeEnum.Letter

        Design.Header.Visible = New BooleanFormula(Design.Header, "Visible", False) 'Turn off Standard band header and footer
        Design.Footer.Visible = New BooleanFormula(Design.Footer, "Visible", False)
        ' All four bands receive a first sub-area, the hidden band header and footer included,
        ' which matches the band layout DefineDefaultReport produces.
        Design.PageHeader.SubAreas.Add(New SubArea(Design.PageHeader)) 'Add default page header and footer sub areas
        Design.PageFooter.SubAreas.Add(New SubArea(Design.PageFooter))
        Design.Header.SubAreas.Add(New SubArea(Design.Header))
        Design.Footer.SubAreas.Add(New SubArea(Design.Footer))

    End Sub
    ''' <summary>
    ''' Loads a saved design from disk. The root element chooses between a report and a template,
    ''' and ReportSerialiser reads the rest into the new design object. The file stream is closed in
    ''' the Finally block even when parsing throws, and ProcessReportObject is raised only after a
    ''' successful load.
    ''' </summary>
    Public Sub OpenDesign(FileName As String)

        Dim fileInfo As New System.IO.FileInfo(FileName)

        ' DesignFileName is set before the file is opened, so it keeps this path even if reading
        ' fails.
        DesignFileName = FileName

        Dim xmlRS As New XmlReaderSettings
        ' Fragment conformance lets the reader accept content that is not a single well-formed
        ' document. The two Ignore settings keep whitespace and comments from appearing as nodes
        ' while the serialiser reads.
        xmlRS.ConformanceLevel = ConformanceLevel.Fragment
        xmlRS.IgnoreWhitespace = True
        xmlRS.IgnoreComments = True

        Dim fs As New IO.FileStream(FileName, FileMode.Open, FileAccess.Read)
        Try
            Dim reader As XmlReader = XmlReader.Create(fs, xmlRS)
            ' MoveToContent skips any declaration and leading nodes, so Name is the root element.
            ' The comparison is lowercased, so "Report" and "REPORT" both match.
            reader.MoveToContent()

            If reader.Name.ToLower = "report" Then
                Dim rs As New ReportSerialiser
                m_DesignReport = New InsightReport
                ' Only designs loaded from a file get a Source, which is the folder that contains
                ' the file; the stream overload leaves it unset.
                m_DesignReport.asReport.Source = Path.GetDirectoryName(FileName)
                rs.ReadReportAttributes(reader, m_DesignReport)
            ElseIf reader.Name.ToLower = "template" Then
                Dim ts As New ReportSerialiser
                m_DesignReport = New InsightReportTemplate
                ts.ReadReportAttributes(reader, m_DesignReport)
            Else
                ' Any other root name is rejected before m_DesignReport is replaced, so the
                ' previous design stays in place.
                Throw New Exception("The file does not contain a report definition")
            End If

            ' The reader is closed on the normal path; the Finally below closes the file stream on
            ' every path.
            reader.Close()
        Finally
            fs.Close()
        End Try

        ' Raised with the design as both the object and the report, so listeners can adjust it
        ' right after loading.
        RaiseEvent ProcessReportObject(Me, New ProcessReportObject_EventArgs(m_DesignReport, m_DesignReport, ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.OpenDesign))

    End Sub
    ''' <summary>
    ''' Loads a design from a stream, with the same root-element rules as the file overload. The
    ''' stream is rewound to position 0 first, so it must be seekable. Neither the stream nor the
    ''' reader is closed here, which leaves the stream to the caller.
    ''' </summary>
    Public Sub OpenDesign(DefinitionStream As System.IO.Stream)

        ' An empty DesignFileName records that this design did not come from a file.
        DesignFileName = ""

        Dim xmlRS As New XmlReaderSettings
        xmlRS.ConformanceLevel = ConformanceLevel.Fragment
        xmlRS.IgnoreWhitespace = True
        xmlRS.IgnoreComments = True

        DefinitionStream.Position = 0
        Dim reader As XmlReader = XmlReader.Create(DefinitionStream, xmlRS)
        reader.MoveToContent()

        If reader.Name.ToLower = "report" Then
            Dim rs As New ReportSerialiser
            m_DesignReport = New InsightReport
            rs.ReadReportAttributes(reader, m_DesignReport)
        ElseIf reader.Name.ToLower = "template" Then
            Dim ts As New ReportSerialiser
            m_DesignReport = New InsightReportTemplate
            ts.ReadReportAttributes(reader, m_DesignReport)
        Else
            Throw New Exception("The Stream does not contain a report definition")
        End If

        RaiseEvent ProcessReportObject(Me, New ProcessReportObject_EventArgs(m_DesignReport, m_DesignReport, ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.OpenDesign))

    End Sub
    ''' <summary>
    ''' Lets a handler supply publishing data for a contact. A new Object is placed in the event
    ''' arguments, InsightGetPublishData is raised, and whatever DataObject then holds is returned.
    ''' With no handler attached, the method returns what the arguments hold as constructed.
    ''' </summary>
    Public Function GetPublishData(PublishContactID As Guid) As Object
        Dim PublishData As New Object
        Dim e As New InsightGetPublishData_EventArgs(PublishContactID, PublishData)

        RaiseEvent InsightGetPublishData(Me, e)

        Return e.DataObject
    End Function

    ''' <summary>
    ''' Compiles the design, builds m_Report from it and then generates the band tree. With no data
    ''' source, the form path builds one detail. With a DataSet, the first table is filtered and
    ''' sorted into a DataView whose row count is returned through MasterRecords. A failed compile
    ''' returns False after CompileReport has shown the errors.
    ''' </summary>
    Public Function GenerateReport(ByVal DataSource As Object, ByVal Filter As String, ByRef MasterRecords As Integer) As Boolean
        ' Cleared here so a previous abort does not stop this run.
        Abort = False
        Me.DataSource = DataSource

        If CompileReport() Then
            m_Report = New InsightReport(Design.asReport)
            Dim t As Type = m_Report.EvaluateClassInstance.GetType
            ' The compiled evaluation class must expose a writable __ReportDocumentClassInstance
            ' property, which is given this document. If the property is absent, GetProperty
            ' returns Nothing and SetValue throws.
            Dim p As PropertyInfo = t.GetProperty("__ReportDocumentClassInstance")
            p.SetValue(m_Report.EvaluateClassInstance, Me, Nothing)

            If Me.DataSource Is Nothing Then
                ' Forms have no rows, so ProcessForm clones the first design detail once and its
                ' result is returned.
                Return ProcessForm(m_Report, Design)
            Else
                If TypeOf Me.DataSource Is DataSet Then
                    ' Filter is a DataView row filter expression and Design.GetSortOrder the sort
                    ' string. Only current rows are kept, so deleted rows are left out.
                    Dim drV As New DataView(DirectCast(Me.DataSource, DataSet).Tables(0), Filter, Design.GetSortOrder, DataViewRowState.CurrentRows)

                    MasterRecords = drV.Count
                    ' The Integer is tested as a Boolean, which is true for any non-zero count, so
                    ' an empty view leaves the header and footer rows unset.
                    If MasterRecords Then
                        'Set Header and Footer Datarow properties
                        m_Report.Header.DataRow = drV(0).Row
                        ' The report header takes the first row and the footer the last: with 10
                        ' rows in the view, they get rows 0 and 9.
                        m_Report.Footer.DataRow = drV(MasterRecords - 1).Row
                    End If
                    ' The DataView is passed as Data and enumerated as DataRowView items.
                    Return ProcessDataRecords(m_Report, Design, drV)
                Else
                    Return True
                End If
            End If
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Builds m_Report directly from the template design, with no compile step and no data. It
    ''' returns True on every path that does not throw.
    ''' </summary>
    Public Function GenerateTemplate() As Boolean
        Abort = False
        m_Report = New InsightReport(DirectCast(Design, InsightReportTemplate))

        Return True

    End Function

    ''' <summary>
    ''' Builds the generated body of a form: one detail cloned from the first design detail and
    ''' added to the generated report. Nothing is evaluated here; the fields are evaluated when
    ''' ProcessDetailBands writes the page. Details(0) must exist in the design.
    ''' </summary>
    Private Function ProcessForm(ReportGenerated As InsightReportBase, ReportDesign As InsightReportBase) As Boolean

        Dim detail As New Detail(ReportGenerated)

        'Add the band first so that EvaluateAreaFields works correctly
        ReportDesign.Details(0).Clone(detail)
        ReportGenerated.Details.Add(detail)
        Return True

    End Function



    ''' <summary>
    ''' Creates generated details and bands from the rows in Data, accessed late-bound. Data is
    ''' either a DataView of DataRowView items or a DataRow array from a sub-report. Without groups,
    ''' every row gets one detail. With groups, each row goes through ProcessBandValueChanged on the
    ''' first group band, and the bands still open at the end are evaluated with the last row.
    ''' </summary>
    Private Function ProcessDataRecords(ReportGenerated As InsightReportBase, ReportDesign As InsightReportBase, Data As Object) As Boolean

        Dim RecCount As Integer = 0
        Dim drRep As Object 'For Versioning both DataRow and DataRowView can apply

        If ReportDesign.ChildBands.Count = 0 Then 'no groups and is therefore a simple listing 
            drRep = Nothing
            ' drRep keeps the last row after the loop, and the footer evaluation below relies on
            ' it.
            For Each drRep In Data
                RecCount += 1
                ' A design without details still counts records, so progress and the footer still
                ' work.
                If ReportDesign.Details.Count Then
                    Dim Detail As New Detail(ReportGenerated)

                    ReportDesign.Details(0).Clone(Detail)
                    ReportGenerated.Details.Add(Detail)
                    ' A DataRowView is unwrapped to its Row, so the detail always stores a
                    ' DataRow.
                    If TypeOf drRep Is DataRowView Then
                        Detail.DataRow = drRep.row
                    Else
                        Detail.DataRow = drRep
                    End If
                    If TypeOf drRep Is DataRow Then
                        EvaluateAreaFields(Detail, drRep, ReportTypes.ReportStageEnum.GenerateReport)
                    ElseIf TypeOf drRep Is DataRowView Then
                        EvaluateAreaFields(Detail, drRep.Row, ReportTypes.ReportStageEnum.GenerateReport)
                    End If
                End If
                ' Checked after each record. Returning False leaves the details built so far in
                ' the generated report.
                If Abort Then Return False
                ' Progress is reported only for reports and runs from 0 upward, since (RecCount -
                ' 1) is used: with 4 records the values are 0, 25, 50 and 75.
                If ReportDesign.isReport Then RaiseEvent Progress(Me, New ProgressReport_EventArgs(1, ((RecCount - 1) / (Data.Count)) * 100))
            Next

            ' A non-zero count guarantees drRep holds the last row. With no rows, the footer keeps
            ' whatever values it had.
            If RecCount Then
                'Last Band is closed so evaluate the footers
                If TypeOf drRep Is DataRow Then
                    ' The footer is evaluated at the GenerateReport stage, so only footer fields
                    ' set to evaluate then are filled here.
                    EvaluateAreaFields(ReportGenerated.Footer, drRep, ReportTypes.ReportStageEnum.GenerateReport)
                Else
                    EvaluateAreaFields(ReportGenerated.Footer, drRep.Row, ReportTypes.ReportStageEnum.GenerateReport)
                End If

            End If

            Return True

        Else
            'Load the Grouped Bands

            Dim ReportBand As Band = Nothing
            ' Only the first child band is used, so the group hierarchy is treated as a single
            ' chain. ProcessBandValueChanged descends it through ChildBands(0) in the same way.
            ReportBand = ReportDesign.ChildBands(0)
            Dim ReportGroup As Band = Nothing
            drRep = Nothing
            ' The previous row is Nothing for the first record. It is not needed then, because a
            ' design band with no generated band is opened without comparing rows.
            Dim drPrevRep As DataRow = Nothing
            For Each drRep In Data
                RecCount += 1

                If TypeOf drRep Is DataRow Then
                    ProcessBandValueChanged(ReportBand, ReportGenerated, drRep, drPrevRep, False)
                    drPrevRep = drRep
                Else
                    ProcessBandValueChanged(ReportBand, ReportGenerated, drRep.Row, drPrevRep)
                    drPrevRep = drRep.Row
                End If
                If Abort Then Return False
                If ReportDesign.isReport Then RaiseEvent Progress(Me, New ProgressReport_EventArgs(1, ((RecCount - 1) / (Data.Count)) * 100))
            Next

            If RecCount Then
                'Last Band is closed so evaluate the footers
                If TypeOf drRep Is DataRow Then
                    ' ReportBand.ReportBand is the generated band currently open for the first
                    ' group. Bands are closed and evaluated only when a later row changes their
                    ' value, so the chain still open after the last row is evaluated here with
                    ' that row.
                    EvaluateLastBands(ReportBand.ReportBand, drRep)
                    ' The report header and footer are evaluated last, after every band has been
                    ' closed.
                    EvaluateAreaFields(ReportGenerated.Header, drRep, ReportTypes.ReportStageEnum.GenerateReport)
                    EvaluateAreaFields(ReportGenerated.Footer, drRep, ReportTypes.ReportStageEnum.GenerateReport)
                Else
                    EvaluateLastBands(ReportBand.ReportBand, drRep.Row)
                    EvaluateAreaFields(ReportGenerated.Header, drRep.Row, ReportTypes.ReportStageEnum.GenerateReport)
                    EvaluateAreaFields(ReportGenerated.Footer, drRep.Row, ReportTypes.ReportStageEnum.GenerateReport)
                End If
            End If

            ' Walks the first-child chain and unlinks every design band from its generated band.
            ' The next generation run then opens new bands instead of adding to the old ones.
            ReportBand = ReportDesign.ChildBands(0)
            While Not ReportBand Is Nothing
                ReportBand.ReportBand = Nothing
                If ReportBand.ChildBands.Count Then
                    ReportBand = ReportBand.ChildBands(0)
                Else
                    ReportBand = Nothing
                End If
            End While


            'Display errors
            If ListOfErrors.Count Then
                For Each ErrorMessage In ListOfErrors.Keys
                    CoreFunctions.ShowErrorMessage(ListOfErrors(ErrorMessage), "Produce Report")
                Next ErrorMessage
            End If


            Return True

        End If

    End Function

    ''' <summary>
    ''' Closes the generated bands still open after the last record, recursing first into the last
    ''' child band so the innermost band is evaluated before its parent. For a chain of Region then
    ''' Customer, the last Customer band's header and footer are evaluated before the Region band's.
    ''' </summary>
    Private Sub EvaluateLastBands(ParentBand As SegmentBase, drReportLine As DataRow)

        If ParentBand.ChildBands.Count Then
            EvaluateLastBands(ParentBand.ChildBands(ParentBand.ChildBands.Count - 1), drReportLine)
        End If
        ' The DataRow is stored before evaluation, so the layout pass and summaries can reuse it
        ' for this header and footer.
        ParentBand.Header.DataRow = drReportLine
        ParentBand.Footer.DataRow = drReportLine
        EvaluateAreaFields(ParentBand.Header, drReportLine, ReportTypes.ReportStageEnum.GenerateReport)
        EvaluateAreaFields(ParentBand.Footer, drReportLine, ReportTypes.ReportStageEnum.GenerateReport)
    End Sub

    ''' <summary>
    ''' Compiles the design into the evaluation class, returning True on success and False after
    ''' showing errors. The data source is cast straight to DataSet, so any other non-null source
    ''' fails the cast; that failure is caught here and reported like a compile failure.
    ''' </summary>
    Private Function CompileReport() As Boolean
        Dim Compiler As New InsightCompiler

        Try
            If DataSource Is Nothing Then
                Compiler.Compile(Nothing, Design)
            Else
                Compiler.Compile(DirectCast(DataSource, DataSet), Design)
            End If
            Return True
        Catch ex As Exception

            ' When the compiler collected errors, every error text is joined into one message, one
            ' per line, instead of showing the exception text.
            If Compiler.CompilerErrors.Count Then
                Dim Errors = ""

                For Each CompilerError As System.CodeDom.Compiler.CompilerError In Compiler.CompilerErrors
                    Errors = Errors & CompilerError.ErrorText & vbCrLf
                Next

                MessageBox.Show(Errors, "Compiling")
            Else
                MessageBox.Show(ex.Message, "Compiling")
            End If

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Handles one row at one group level, then recurses down the first-child chain. A new
    ''' generated band is opened when none exists yet, when a parent has just opened a new band, or
    ''' when GroupBy returns True for the previous row and either the band value changed or a band
    ''' per record is requested. The band being closed has its header and footer evaluated with the
    ''' previous row, which was the last row belonging to it.
    ''' </summary>
    Private Sub ProcessBandValueChanged(DesignBand As Band, ParentBand As SegmentBase, drReportLine As DataRow, drPrevReportLine As DataRow, Optional ForceSummary As Boolean = False)

        'Recursively process the report definition bands evaluating the defined grouping until the end or the data changes.

        'Check to see if there is a ReportBand
        Dim CreateNewReportBand As Boolean = False
        If DesignBand.ReportBand Is Nothing Then
            CreateNewReportBand = True
        Else
            ' Example with groups on Letter then Number and rows (A,1), (A,2), (B,1). Row 1 opens
            ' A and 1. Row 2 keeps A but closes 1 and opens 2. Row 3 closes A and opens B; because
            ' ForceSummary is then True, it also closes 2 and opens 1. Object.Equals compares
            ' boxed values, so equal values of the same type, or two DBNull values, count as
            ' unchanged. Or is not short-circuit, so the left side is evaluated even when
            ' ForceSummary is already True.
            If (TypeOf DesignBand Is Band AndAlso (Design.asReport.SectionPerRecord OrElse Not Object.Equals(DesignBand.BandValue, drReportLine.Item(DesignBand.BandDataColumn))) AndAlso DesignBand.GroupBy(DesignBand.Report.EvaluateClassInstance, drPrevReportLine)) Or ForceSummary Then
                'There is a new value for the Band or we are Forcing A Summary due to a parent Band Change.
                CreateNewReportBand = True

                ' The old generated band is evaluated with the previous row, because that was the
                ' last row inside its group; the current row belongs to the band opened below.
                Dim CloseReportBand = DesignBand.ReportBand
                EvaluateAreaFields(CloseReportBand.Header, drPrevReportLine, ReportTypes.ReportStageEnum.GenerateReport)
                EvaluateAreaFields(CloseReportBand.Footer, drPrevReportLine, ReportTypes.ReportStageEnum.GenerateReport)

                ' The row is kept on the header and footer so the layout pass can re-evaluate them
                ' later with the same data.
                CloseReportBand.Header.DataRow = drPrevReportLine
                CloseReportBand.Footer.DataRow = drPrevReportLine

            Else
                'Nothing has changed so there would be no ReportBand
                CreateNewReportBand = False

            End If
        End If

        'Create a new report band
        If CreateNewReportBand Then
            ' Created with an empty name under the generated parent; Clone then copies the design
            ' band's settings into it.
            Dim NewReportBand As New Band("", ParentBand)

            'Set properties for a new receiver instance
            DesignBand.Clone(NewReportBand)

            NewReportBand.BandDataColumn = DesignBand.BandDataColumn
            If TypeOf DesignBand Is Band Then
                ' With no data column, the band value is the empty string, which matches what the
                ' design band itself stores further down.
                If NewReportBand.BandDataColumn = "" Then
                    NewReportBand.BandValue = ""
                Else
                    NewReportBand.BandValue = drReportLine.Item(NewReportBand.BandDataColumn)
                End If

                'Add code to create the SectionBandDescriptionColumnValue based on the settings of the report
                Try
                    ' The description is chosen in this order: an expression with {Field}
                    ' placeholders resolved by GetEmbeddedValues, then a plain column of that
                    ' name, then the section band column, then the empty string. For example,
                    ' "Region {Region}" with a Region of North gives "Region North". Any failure,
                    ' including a missing column, leaves the description empty.
                    If Report.SectionBandDescriptionColumn <> "" Then
                        If Report.SectionBandDescriptionColumn.IndexOf("{") >= 0 Then
                            'Get the embedded field
                            NewReportBand.SectionBandDescriptionColumnValue = GetEmbeddedValues(Report, NewReportBand, Report.SectionBandDescriptionColumn, drReportLine)
                        Else
                            NewReportBand.SectionBandDescriptionColumnValue = drReportLine.Item(Report.SectionBandDescriptionColumn)
                        End If
                    ElseIf Report.SectionBandColumn <> "" Then
                        NewReportBand.SectionBandDescriptionColumnValue = drReportLine.Item(Report.SectionBandColumn)
                    Else
                        NewReportBand.SectionBandDescriptionColumnValue = ""
                    End If
                Catch ex As Exception
                    NewReportBand.SectionBandDescriptionColumnValue = ""
                    'Swallow the error
                End Try


                'Add code to create others based on the report definition
                If DesignBand.Report.isReport Then
                    ' The whole row is kept so the section's publish data can carry it later.
                    NewReportBand.DataObject = drReportLine

                    'Add code to create the PublishContactIDValue based on the settings of the report
                    Try
                        ' Contact ID rules: an empty column name or a DBNull value gives
                        ' Guid.Empty. A value of another type fails the conversion and also gives
                        ' Guid.Empty. A column missing from the table records one error and leaves
                        ' the band's value unassigned.
                        If Report.PublishContactIDColumn = "" Then
                            NewReportBand.PublishContactIDValue = Guid.Empty
                        Else
                            If drReportLine.Table.Columns.Contains(Report.PublishContactIDColumn) Then
                                If IsDBNull(drReportLine(Report.PublishContactIDColumn)) Then
                                    NewReportBand.PublishContactIDValue = Guid.Empty
                                Else
                                    NewReportBand.PublishContactIDValue = CType(drReportLine(Report.PublishContactIDColumn), Guid)
                                End If
                            Else
                                If Not ListOfErrors.ContainsKey("PublishContactIDColumn_Missing") Then ListOfErrors.Add("PublishContactIDColumn_Missing", String.Format("The publish contact ID column {0} does not exist in the dataset", Report.PublishContactIDColumn))
                            End If

                        End If
                    Catch ex As Exception
                        NewReportBand.PublishContactIDValue = Guid.Empty
                        'Swallow the error
                    End Try

                    'Add code to create the PublishEmailColumnValue based on the settings of the report
                    Try
                        ' Same rules as the contact ID, with the empty string in place of
                        ' Guid.Empty.
                        If Report.PublishEmailColumn = "" Then
                            NewReportBand.PublishEmailColumnValue = ""
                        Else
                            If drReportLine.Table.Columns.Contains(Report.PublishEmailColumn) Then
                                If IsDBNull(drReportLine(Report.PublishEmailColumn)) Then
                                    NewReportBand.PublishEmailColumnValue = ""
                                Else
                                    NewReportBand.PublishEmailColumnValue = drReportLine.Item(Report.PublishEmailColumn)
                                End If
                            Else
                                If Not ListOfErrors.ContainsKey("PublishEmailColumn_Missing") Then ListOfErrors.Add("PublishEmailColumn_Missing", String.Format("The publish contact Email column {0} does not exist in the dataset", Report.PublishEmailColumn))
                            End If
                        End If
                    Catch ex As Exception
                        NewReportBand.PublishEmailColumnValue = ""
                        'Swallow the error
                    End Try

                    'Add code to create the PublishSMSColumnValue based on the settings of the report
                    Try
                        ' Same rules again for the SMS column.
                        If Report.PublishSMSColumn = "" Then
                            NewReportBand.PublishSMSColumnValue = ""
                        Else
                            If drReportLine.Table.Columns.Contains(Report.PublishSMSColumn) Then
                                If IsDBNull(drReportLine(Report.PublishSMSColumn)) Then
                                    NewReportBand.PublishSMSColumnValue = ""
                                Else
                                    NewReportBand.PublishSMSColumnValue = drReportLine.Item(Report.PublishSMSColumn)
                                End If
                            Else
                                If Not ListOfErrors.ContainsKey("PublishSMSColumn_Missing") Then ListOfErrors.Add("PublishSMSColumn_Missing", String.Format("The publish contact SMS column {0} does not exist in the dataset", Report.PublishSMSColumn))
                            End If
                        End If
                    Catch ex As Exception
                        NewReportBand.PublishSMSColumnValue = ""
                        'Swallow the error
                    End Try

                End If
            End If

            ' Added under the generated parent passed in. At the first level that parent is the
            ' generated report; below it, it is the parent level's open band.
            ParentBand.AddBand(NewReportBand)
            ' Setting ForceSummary makes every deeper level open a new band too, so no child group
            ' continues across a change in its parent.
            ForceSummary = True
            ' The design band now points at its open generated band; the next row compares against
            ' it and adds details to it.
            DesignBand.ReportBand = NewReportBand
        End If

        ' Updated on every row, whether or not a new band was opened, so the next row is compared
        ' with this row's value.
        If TypeOf DesignBand Is Band Then
            If DesignBand.BandDataColumn = "" Then
                DesignBand.BandValue = ""
            Else
                DesignBand.BandValue = drReportLine.Item(DesignBand.BandDataColumn)
            End If


        End If
        'Write out the detail lines
        If DesignBand.Details.Count Then
            Dim ReportDetail = New Detail(DesignBand.ReportBand)
            DesignBand.Details(0).Clone(ReportDetail)
            DesignBand.ReportBand.Details.Add(ReportDetail)
            ReportDetail.DataRow = drReportLine
            EvaluateAreaFields(ReportDetail, drReportLine, ReportTypes.ReportStageEnum.GenerateReport)
        End If
        ' The recursion passes the open generated band as the parent for the next level and
        ' carries ForceSummary down.
        If DesignBand.ChildBands.Count Then
            ProcessBandValueChanged(DesignBand.ChildBands(0), DesignBand.ReportBand, drReportLine, drPrevReportLine, ForceSummary)
        End If

    End Sub

    ''' <summary>
    ''' Prepares the layout pass: it resets the counters and the shape queue, keeps the caller's
    ''' error dictionary, and works out at which band level each output document starts. It then
    ''' lays out the generated report from level 1, the report itself. Progress stage 4 is raised
    ''' once the whole tree has been written.
    ''' </summary>
    Protected Friend Sub WritePages(MasterRecords As Integer, ByRef ErrorMessage As Dictionary(Of String, String))

        SectionNo = 0
        PageNo = 0
        ShapeDrawings = New List(Of ShapeDrawing)
        ProcessedCount = 0
        mErrorMessage = ErrorMessage

        Dim fixedDocument As InsightRenderDocument = Nothing
        Dim fixedPage As InsightRenderPage = Nothing
        Dim vPagePosition As Int16 = 0
        Dim NewPageReq As Boolean = True

        ' The section level is worked out only for report designs; other designs keep the
        ' SectionBandLevel they already have.
        If Design.isReport Then
            ' Level 1 means the whole report forms one document, because no section column was
            ' named or there are no group bands to split on.
            If Design.asReport.SectionBandColumn = "" Or Design.ChildBands.Count = 0 Then
                Design.asReport.SectionBandLevel = 1
            ElseIf Design.asReport.SectionBandColumn = "__SectionNo" Then
                Design.asReport.SectionBandLevel = 2
            Else


                'Find the section band
                Dim BandFound As Boolean = False

                ' Walks the first-child chain from level 2. Each band visited adds one, and the
                ' walk stops at the band whose data column matches case-insensitively. With bands
                ' Region then Customer and a section column of "customer", the level ends at 3.
                Design.asReport.SectionBandLevel = 1
                Dim TestBand As Band = Design.ChildBands(0)
                While Not TestBand Is Nothing
                    Design.asReport.SectionBandLevel += 1
                    If TestBand.BandDataColumn.ToLower = Design.asReport.SectionBandColumn.ToLower Then
                        BandFound = True
                        Exit While
                    End If
                    ' Reaching the end of the chain without a match falls back to level 1, one
                    ' document for the whole report, and the warning below is shown.
                    If TestBand.ChildBands.Count = 0 Then
                        Design.asReport.SectionBandLevel = 1
                        Exit While
                    Else
                        TestBand = TestBand.ChildBands(0)

                    End If
                End While

                If Not BandFound Then
                    MessageBox.Show("Warning - The Section Band Column " & Design.asReport.SectionBandColumn & " can not be found in the list of defined report bands",
                                    "Validate Report", MessageBoxButton.OK, MessageBoxImage.Information)
                End If

            End If
        End If

        ' Starts with no document and no page. ProcessDetailBands creates a document when it
        ' reaches the section level and then asks for a new page, so nothing is drawn before the
        ' first document exists.
        ProcessDetailBands(MasterRecords, 1, Report, vPagePosition, 0, fixedDocument, fixedPage, NewPageReq, False)

        RaiseEvent Progress(Me, New ProgressReport_EventArgs(4, 0))

    End Sub

    ''' <summary>
    ''' Lays out a template as a single page: a new document starting at page 1, one call to NewPage
    ''' with the design header as its area, and DocumentGenerated raised with that document. It uses
    ''' Report, so GenerateTemplate must run first.
    ''' </summary>
    Protected Friend Sub WriteTemplate()

        SectionNo = 0
        PageNo = 0
        ShapeDrawings = New List(Of ShapeDrawing)
        ProcessedCount = 0

        Dim fixedDocument As New InsightRenderDocument
        Dim fixedPage As InsightRenderPage = Nothing
        Dim vPagePosition As Int16 = 0
        fixedDocument.FirstPageNo = 1

        ' A previous position of 0 tells NewPage there is no earlier page whose shapes need
        ' closing.
        NewPage(fixedDocument, fixedPage, Design.Header, vPagePosition, 0, 0, False)

        Dim ad As New AnalysisDocumentData(fixedDocument)
        RaiseEvent DocumentGenerated(fixedDocument, New GenerateReport_EventArgs(ad))

    End Sub
    ''' <summary>
    ''' Lays out one segment and, recursively, everything below it. At the section level it starts a
    ''' new document, then places the header, details, child bands and footer with AddReportArea;
    ''' page breaks are decided here or inside that call. Position, document, page and the
    ''' pending-break flag are passed by reference, so every level continues where the last one
    ''' stopped. When a section-level segment closes outside a sub-report, page numbers are written
    ''' and DocumentGenerated is raised.
    ''' </summary>
    Private Sub ProcessDetailBands(MasterRecords As Integer, Level As Int32, Segment As SegmentBase, ByRef vPagePosition As Int16, hPagePosition As Int16, ByRef fixedDocument As InsightRenderDocument, ByRef fixedPage As InsightRenderPage, ByRef NewPageReq As Boolean, inSubreport As Boolean)

        ' Saved so that horizontally tiled details can return to the segment's starting column.
        Dim hPagePositionStart As Int32 = hPagePosition

        RaiseEvent ProcessReportObject(Me, New ProcessReportObject_EventArgs(Segment, Report, ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.WritePages))


        ' Finished shapes are gathered here and removed from ShapeDrawings only after the loops
        ' below, because those loops index into that list.
        Dim completedshapes As New List(Of ShapeDrawing)

        'Set up new Section Document
        If Level = Design.asReport.SectionBandLevel Then
            Dim FirstPageNo As Int32
            If Not fixedDocument Is Nothing Then
                ' Page numbering continues from the previous document: if it started at page 1 and
                ' has 3 pages, the new document starts at 4.
                FirstPageNo = fixedDocument.FirstPageNo + fixedDocument.Pages.Count
            Else
                FirstPageNo = 1
            End If

            'Set up the new Document after ending the old one
            fixedDocument = New InsightRenderDocument
            ' Records where the document came from as report source, name and major.minor version,
            ' for example "Sales Monthly V2.1".
            fixedDocument.ReportSourceDescription = Design.asReport.ReportSource & " " & Design.Name & " V" & Design.VersionMajor & "." & Design.VersionMinor
            fixedDocument.FirstPageNo = FirstPageNo
            ' Clearing the page and requesting a break makes the first area drawn in this document
            ' open a fresh page in it.
            fixedPage = Nothing
            NewPageReq = True
        ElseIf Level < Design.asReport.SectionBandLevel Then
            'Check to see if the currentValue is a Section band or a group band that has the section band as a child
            If Design.asReport.PublishContactIDColumn <> "" Then
                'There is a report header but this is not the root Band so we need to check to see
                'if it is a Group that contains the section band or if it is the section band itself.
                'i.e. We are at a higher level than the Section Band

                'If I am beyond the report section level at the point where a header would be displayed
                'We can consider adding a break.

                If Segment.Header.Visible(Segment.Report.EvaluateClassInstance, Segment.Header.DataRow) Then
                    'We are not at the correct level
                    'An area with a value will be flagged to be put on the next page
                    'We have decided to attempt to not send any headers to the next page if
                    'there are detail bands with keep together set to true.
                    If Not Segment.Header.Name = "__ReportHeader" Then MessageBox.Show(Segment.Header.Name & " is set visible but is at a lower level than the group band you have defined as the section band", "Validate Report", MessageBoxButton.OK, MessageBoxImage.Information)
                ElseIf Segment.Footer.Visible(Segment.Report.EvaluateClassInstance, Segment.Header.DataRow) Then
                    ' Above the section level, with a publish contact column set, a visible band
                    ' header raises a warning; the footer is checked only when the header is
                    ' hidden. The report's own header and footer, named __ReportHeader and
                    ' __ReportFooter, never raise it.
                    If Not Segment.Footer.Name = "__ReportFooter" Then MessageBox.Show(Segment.Footer.Name & " is set visible but is at a lower level than the group band you have defined as the section band", "Validate Report", MessageBoxButton.OK, MessageBoxImage.Information)
                End If

            End If


        End If


        'Open Segment
        If Not fixedDocument Is Nothing Then
            'Add a page break if there is a page break defined on the band and we are clos4ing a segment greater than the SectionBandLevel
            If TypeOf Segment Is Band Then
                ' This block runs only once a document exists, so segments above the section level
                ' draw nothing before the first section starts. A band marked NewPage makes its
                ' header start a new page.
                If CType(Segment, Band).NewPage Then NewPageReq = True
            End If

            'The segment header
            If Not Design.asReport.SectionBandColumn = "" Then  'We do not process the header or footer until we create a new document for the section band
                ' With a section column set, the report header is repeated at the top of every
                ' section document, drawn before the section band's own header.
                If Level = Design.asReport.SectionBandLevel Then
                    If Report.Header.Visible(Report.EvaluateClassInstance, Report.Header.DataRow) Then AddReportArea(False, NewPageReq, Level, Report.Header, vPagePosition, hPagePosition, fixedPage, fixedDocument, inSubreport)
                End If
            End If

            If Level > Design.asReport.SectionBandLevel Then
                ' Keep-together for bands below the section level. The whole segment (header,
                ' details, footer and child bands) is measured, and a break is requested if it
                ' would run into the page footer. No break is requested if the segment is taller
                ' than a page or already contains a forced break. With a usable height of 1000, a
                ' page footer of 30, position 900 and a segment of 150, the total of 1050 exceeds
                ' 970, so a new page is requested.
                If TypeOf Segment Is Band AndAlso CType(Segment, Band).KeepTogether AndAlso Not SegmentContainsNewPage(Segment) Then
                    Dim SegmentActualHeight = GetSegmentActualHeight(Segment)
                    If vPagePosition + SegmentActualHeight > Report.UseableHeight - Report.PageFooter(Report.EvaluateClassInstance, Report.Footer.DataRow) AndAlso
                        SegmentActualHeight < Design.UseableHeight Then
                        NewPageReq = True
                    End If
                End If
            End If

            If Segment.Header.Visible(Segment.Report.EvaluateClassInstance, Segment.Header.DataRow) Then

                'The segment header
                'KEEPtogether process

                If Segment.Header.KeepTogether And Not NewPageReq Then
                    ' The header is measured only when no break is already pending. It moves to a
                    ' new page when it would pass the page footer; an area taller than the usable
                    ' height would overflow any page, so it is not moved.
                    Dim KeepTogetherHeight = GetAreaActualHeight(Segment.Header)
                    If vPagePosition + KeepTogetherHeight > Design.UseableHeight - Design.PageFooter(Segment.Report.EvaluateClassInstance, Report.Footer.DataRow) AndAlso
                            KeepTogetherHeight < Design.UseableHeight Then
                        NewPageReq = True
                    End If
                End If

                RaiseEvent ProcessReportObject(Me, New ProcessReportObject_EventArgs(Segment.Header, Report, ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.WritePages))
                ' Evaluated at the WriteReport stage from the row stored during generation, just
                ' before drawing.
                EvaluateAreaFields(Segment.Header, Segment.Header.DataRow, ReportTypes.ReportStageEnum.WriteReport)
                AddReportArea(False, NewPageReq, Level, Segment.Header, vPagePosition, hPagePosition, fixedPage, fixedDocument, inSubreport)
                ' Forgets the values remembered for hide-if-duplicated fields at this level and
                ' deeper, so the first detail under a new header shows every value.
                ClearFollowingDuplicationValues(Level)
            End If

        End If

        'Process the detail lines
        If Segment.Details.Count Then

            ' The level's dictionary must exist for hide-if-duplicated to work, because
            ' CreateBaseFieldLabel does not show such a field at all when its level has no entry.
            If Not ListOfPrevValues.ContainsKey(Level) Then ListOfPrevValues.Add(Level, New Dictionary(Of String, String))

            hPagePosition = hPagePositionStart
            ' Two positions track tiled details: StartingVPagePosition is where the current detail
            ' began and BandVPagePosition where the previous one began. They let vPagePosition
            ' move back up for the next detail in the same row.
            Dim BandVPagePosition As Int32 = vPagePosition
            Dim StartingVPagePosition = vPagePosition
            For Each Detail In Segment.Details

                RaiseEvent ProcessReportObject(Me, New ProcessReportObject_EventArgs(Detail, Report, ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.WritePages))
                ' Fields are evaluated at the WriteReport stage before the visibility test and
                ' before any measuring.
                EvaluateAreaFields(Detail, Detail.DataRow, ReportTypes.ReportStageEnum.WriteReport)
                If Detail.Visible(Detail.Report.EvaluateClassInstance, Detail.DataRow) Then

                    ' The detail's visible height is used unless the detail keeps together or can
                    ' grow; in that case it is measured below.
                    Dim SubAreaOffset As Int16 = Detail.VisibleHeight(Detail.Report.EvaluateClassInstance, Detail.DataRow)
                    Dim SubAreaActualHeight As Int32 = SubAreaOffset

                    'The segment Detail
                    'KEEPtogether process

                    If Detail.KeepTogether Or Detail.HeightCanGrow Then

                        ' Measures the detail with its grown fields. The break test uses the same
                        ' rule as band keep-together: a page is requested when the measured height
                        ' would pass the page footer but still fits on one page.
                        SubAreaActualHeight = GetAreaActualHeight(Detail)

                        If Detail.KeepTogether Or Detail.HeightCanGrow Then
                            If vPagePosition + SubAreaActualHeight > Report.UseableHeight - Report.PageFooter(Detail.Report.EvaluateClassInstance, Report.Footer.DataRow) AndAlso
                                SubAreaActualHeight < Design.UseableHeight Then
                                NewPageReq = True
                            End If

                        End If
                    End If

                    ' The measured height is passed so that AddReportArea advances by at least
                    ' that much, even when the fixed sub-area heights add up to less.
                    AddReportArea(False, NewPageReq, Level, Detail, vPagePosition, hPagePosition, fixedPage, fixedDocument, inSubreport, SubAreaActualHeight)
                    BandVPagePosition = StartingVPagePosition
                    StartingVPagePosition = vPagePosition

                    ' A positive DetailWidth lays details side by side, and the column moves right
                    ' by DetailWidth after each one. If another detail would pass the right
                    ' margin, the column returns to the start and the position stays below this
                    ' detail. Otherwise the position moves back up so the next detail sits beside
                    ' it. With a page width of 800, a right margin of 40 and a width of 250, a
                    ' column at 750 wraps, since 1000 exceeds 760.
                    If Detail.DetailWidth > 0 Then 'This means that each detail is the same fixed width and are placed Horizonally on the page
                        'Adjust the HPagePosition
                        'Current Page Position
                        hPagePosition = hPagePosition + Detail.DetailWidth  'Start of this detail

                        If hPagePosition + Detail.DetailWidth > Detail.Report.PageWidth - Detail.Report.RightMargin Then
                            hPagePosition = hPagePositionStart
                        Else
                            vPagePosition = BandVPagePosition
                        End If
                    End If
                End If

                ' Counts every detail, visible or not. Sub-report details are counted but raise no
                ' progress.
                ProcessedCount += 1
                If Not inSubreport Then RaiseEvent Progress(Me, New ProgressReport_EventArgs(2, ((ProcessedCount - 1) / MasterRecords) * 100))
            Next

            ' If the last row of tiled details did not wrap, the column and position are reset so
            ' that later content starts below the last detail drawn.
            If hPagePosition > hPagePositionStart Then
                hPagePosition = hPagePositionStart
                vPagePosition = StartingVPagePosition
            End If
            'Adjust drawings to the end of the detail band for each different detail displayed for a varible width band
            Dim offset As Int16 = 0
            ' Shapes queued earlier that end in one of this segment's first-detail sub-areas are
            ' stretched to the current position and marked finished. The line end is vPagePosition
            ' - VerticalOffset + BottomVertOffset - TopMargin - detail height; for 400, 100, 10,
            ' 50 and 40 that gives 220.
            For Each SubArea In Segment.Details(0).SubAreas
                For SDIndex = 0 To ShapeDrawings.Count - 1
                    If ShapeDrawings(SDIndex).DisplayShape.BottomSubArea = SubArea.Name Then


                        If TypeOf ShapeDrawings(SDIndex).InsightRenderObject Is InsightRenderLine Then
                            CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).y2 = vPagePosition - ShapeDrawings(SDIndex).VerticalOffset + ShapeDrawings(SDIndex).DisplayShape.BottomVertOffset - Design.TopMargin - Segment.Details(0).VisibleHeight(Segment.Report.EvaluateClassInstance)
                        Else
                            CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Height = vPagePosition - ShapeDrawings(SDIndex).VerticalOffset - Design.TopMargin + ShapeDrawings(SDIndex).DisplayShape.BottomVertOffset - Segment.Details(0).VisibleHeight(Segment.Report.EvaluateClassInstance)
                        End If
                        'Remove the drawing from the queue

                        completedshapes.Add(ShapeDrawings(SDIndex))

                    End If
                Next
                offset += SubArea.VisibleHeight(Segment.Report.EvaluateClassInstance, DirectCast(SubArea.Parent, AreaBase).DataRow)
            Next

        End If

        'Process the child bands
        For Each childBand In Segment.ChildBands
            ' Children are laid out one level deeper with the same document, page and position, so
            ' they continue directly under this segment's details.
            ProcessDetailBands(MasterRecords, Level + 1, childBand, vPagePosition, hPagePosition, fixedDocument, fixedPage, NewPageReq, inSubreport)
        Next

        'Close Segment

        If Not fixedDocument Is Nothing Then
            If Segment.Footer.Visible(Segment.Report.EvaluateClassInstance, Segment.Footer.DataRow) Then
                ' Footers are evaluated at the WriteReport stage and then measured, so text grown
                ' by the evaluation is included in the height.
                EvaluateAreaFields(Segment.Footer, Segment.Footer.DataRow, ReportTypes.ReportStageEnum.WriteReport)
                Dim SegmentFooterHeight As Int32 = GetAreaActualHeight(Segment.Footer)

                ' A bottom-of-page footer is pushed down so it ends just above the page footer.
                ' With a usable height of 1000, a page footer of 30 and a footer of 60, a footer
                ' at 500 moves to 910; a footer already at or below 910 stays where it is.
                If Segment.Footer.BottomOfPage Then
                    If Report.UseableHeight - Report.PageFooter(Segment.Report.EvaluateClassInstance, Report.PageFooter.DataRow) - SegmentFooterHeight > vPagePosition Then
                        vPagePosition = Report.UseableHeight - Design.PageFooter(Segment.Report.EvaluateClassInstance, Design.PageFooter.DataRow) - SegmentFooterHeight
                    End If
                End If

                ' Same keep-together rule as for headers, but applied even when a break is already
                ' pending.
                If Segment.Footer.KeepTogether Then

                    If vPagePosition + SegmentFooterHeight > Report.UseableHeight - Report.PageFooter(Segment.Report.EvaluateClassInstance, Report.PageFooter.DataRow) AndAlso SegmentFooterHeight < Design.UseableHeight Then
                        NewPageReq = True
                    End If
                End If

                'The segment footer
                Dim offset As Int16 = AddReportArea(False, NewPageReq, Level, Segment.Footer, vPagePosition, hPagePosition, fixedPage, fixedDocument, inSubreport)

                'Adjust drawings to the end of the detail band for each different detail displayed for a varible width band
                Dim SubAreaOffset As Int16 = 0
                ' Shapes ending in a footer sub-area are stretched to the footer's start plus the
                ' heights of the visible footer sub-areas above it. SubAreaOffset accumulates each
                ' footer sub-area's visible height in turn.
                For Each SubArea In Segment.Footer.SubAreas
                    For SDIndex = 0 To ShapeDrawings.Count - 1
                        Try
                            If ShapeDrawings(SDIndex).DisplayShape.BottomSubArea = SubArea.Name Then

                                If TypeOf ShapeDrawings(SDIndex).InsightRenderObject Is InsightRenderLine Then
                                    CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).y2 = offset + ShapeDrawings(SDIndex).DisplayShape.BottomVertOffset + Report.TopMargin + SubAreaOffset
                                Else
                                    CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Height = offset - ShapeDrawings(SDIndex).VerticalOffset + ShapeDrawings(SDIndex).DisplayShape.BottomVertOffset + SubAreaOffset
                                End If
                                'Remove the drawing from the queue

                                completedshapes.Add(ShapeDrawings(SDIndex))

                            End If
                        Catch ex As Exception
                            'The shape has not been added to the drawing as it was not visible.
                        End Try

                    Next
                    SubAreaOffset = SubAreaOffset + SubArea.VisibleHeight(Segment.Report.EvaluateClassInstance, DirectCast(SubArea.Parent, AreaBase).DataRow)
                Next

                'Clear the detail breaks usage
                ClearFollowingDuplicationValues(Level)
            Else

                'We have to redraw the Horizontal lines and rectangles for those at the bottom of the Sub Areas as these may change for different data on page layouts
                For Each SubArea In Segment.Footer.SubAreas
                    'Adjust drawings to the end of the detail band for each different detail displayed for a varible width band
                    Dim SubAreaOffset As Int16 = 0
                    ' With the footer hidden, shapes ending in its sub-areas are closed at the
                    ' current position instead of at the footer's start.
                    For SDIndex = 0 To ShapeDrawings.Count - 1
                        Try
                            If ShapeDrawings(SDIndex).DisplayShape.BottomSubArea = SubArea.Name Then
                                If TypeOf ShapeDrawings(SDIndex).InsightRenderObject Is InsightRenderLine Then
                                    CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).y2 = vPagePosition + ShapeDrawings(SDIndex).DisplayShape.BottomVertOffset + Report.TopMargin + SubAreaOffset
                                Else
                                    CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Height = vPagePosition - ShapeDrawings(SDIndex).VerticalOffset + ShapeDrawings(SDIndex).DisplayShape.BottomVertOffset + SubAreaOffset
                                End If
                                completedshapes.Add(ShapeDrawings(SDIndex))
                            End If
                        Catch ex As Exception
                            'The shape has not been added to the drawing as it was not visible.
                        End Try

                    Next
                    SubAreaOffset = SubAreaOffset + SubArea.VisibleHeight(Segment.Report.EvaluateClassInstance, DirectCast(SubArea.Parent, AreaBase).DataRow)
                Next

            End If

            'remove the shapes that have been completed from the to do list
            For Each CS In completedshapes
                ' Removal happens after all the stretching loops, so no list changes while it is
                ' being indexed.
                ShapeDrawings.Remove(CS)
            Next
        End If


        If Not inSubreport Then
            ' A document is finished here when this segment is at the section level, or at every
            ' band below the report when a section per record is requested. Sub-reports never
            ' finish a document, because they are laid out inside their parent's.
            If Level = Design.asReport.SectionBandLevel Or (Level > 1 And Design.asReport.SectionPerRecord) Then

                'Create the Publish Document Data and pass it back to the GenerateReport_EventArgs
                Dim pd As AnalysisDocumentData = Nothing

                ' At level 1 the whole report is one document, so the publish data only wraps the
                ' rendered document.
                If Level = 1 Then
                    'We have to postpone the publish data until all email contacts are complete.
                    pd = New AnalysisDocumentData(fixedDocument)
                Else
                    'We can generate publish data as each band is generated
                    If Design.asReport.SectionBandColumn = "" Then
                        'We have to postpone the publish data until all email contacts are complete
                        'When that time comes we will always be generating Section Bands.
                        pd = New AnalysisDocumentData(fixedDocument)
                    Else
                        'We generate a new Publish document after each section band
                        Dim segBand = CType(Segment, Band)
                        ' Each section band yields its own publish data. It carries the band's
                        ' contact ID, section number, description, e-mail and SMS values captured
                        ' during generation, plus the report's publish document key and the band's
                        ' row.
                        SectionNo += 1
                        pd = New AnalysisDocumentData(segBand.PublishContactIDValue, SectionNo, CStr(segBand.SectionBandDescriptionColumnValue), fixedDocument, segBand.PublishEmailColumnValue,
                                                      segBand.PublishSMSColumnValue, Design.asReport.PublishDocumentKey)
                        pd.DataObject = segBand.DataObject
                    End If
                End If

                'Need to reprocess the page numbering for the fixed document
                For Each Page In fixedDocument.Pages
                    ' Page numbers are written only now, when the document's page count is known.
                    ' Format is matched case-insensitively: "page #" gives "Page 3", "page # of #"
                    ' gives "Page 3 of 5" for a five-page document, and anything else gives just
                    ' the number.
                    For Each SpecialFieldObject In Page.Children
                        If TypeOf SpecialFieldObject Is InsightRenderPageNo Then
                            Dim PageNoLabel As InsightRenderPageNo = CType(SpecialFieldObject, InsightRenderPageNo)

                            Select Case PageNoLabel.Format.ToLower
                                Case "page #"
                                    PageNoLabel.Text = $"Page {Page.PageNo}"
                                Case "page # of #"
                                    PageNoLabel.Text = $"Page {Page.PageNo} of {fixedDocument.Pages.Count}"
                                Case Else
                                    PageNoLabel.Text = Page.PageNo
                            End Select

                        End If
                    Next
                Next

                ' Stage 3 is raised once, after the first per-section document; output without a
                ' section column leaves SectionNo at 0 and never raises it.
                If SectionNo = 1 Then RaiseEvent Progress(Me, New ProgressReport_EventArgs(3, 0))

                RaiseEvent DocumentGenerated(fixedDocument, New GenerateReport_EventArgs(pd))
                ' Page numbers restart for the next document, while FirstPageNo keeps counting
                ' across documents.
                PageNo = 0 'Restarts the page number count for each document.
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens a new page and returns the position where content continues on it. Shapes still open
    ''' on the previous page are cut off at its last position. The page border, page header and page
    ''' footer are drawn, and the headers of enclosing bands that repeat on page breaks are redrawn.
    ''' Shapes still running start again below the page header, the watermark and version label go
    ''' on last, and the page joins the document.
    ''' </summary>
    Private Function NewPage(ByRef fixedDocument As InsightRenderDocument, ByRef fixedPage As InsightRenderPage, Area As AreaBase, PrevPageLastPosition As Int32, hPagePosition As Int16, CurLevel As Int32, inSubreport As Boolean) As Int16

        Dim vPagePosition As Int32 = 0
        'Current Page Position
        Dim ReinstatedDrawings As New List(Of ShapeDrawing)
        Dim ReinstatedShapes As New List(Of String)
        Dim SubAreaOffset As Int16 = 0

        'End the previous page

        For SD = 0 To ShapeDrawings.Count - 1
            Try
                ' A previous position of 0 means there was no earlier content, so queued shapes
                ' keep their current size.
                If PrevPageLastPosition > 0 Then
                    If TypeOf ShapeDrawings(SD).InsightRenderObject Is InsightRenderLine Then
                        ' Lines take an absolute end point (the last position plus the top
                        ' margin), while rectangles take a height measured from where they
                        ' started. With a last position of 900, a top margin of 50 and a start of
                        ' 700, a line ends at 950 and a rectangle becomes 200 high.
                        CType(ShapeDrawings(SD).InsightRenderObject, InsightRenderLine).y2 = PrevPageLastPosition + Design.TopMargin
                    Else
                        CType(ShapeDrawings(SD).InsightRenderObject, InsightRenderRectangle).Height = PrevPageLastPosition - ShapeDrawings(SD).VerticalOffset
                    End If
                End If
                ' Shapes from the page header are picked out here and dropped from the queue
                ' further down, because the page header is drawn afresh on every page.
                If ShapeDrawings(SD).DisplayShape.Parent.Parent.Name = "__PageHeader" Then ReinstatedDrawings.Add(ShapeDrawings(SD))
            Catch ex As Exception
                ' Each failing shape shows its message, and the loop goes on with the next one.
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        Next

        PageNo += 1

        fixedPage = New InsightRenderPage
        fixedPage.Width = Design.PageWidth
        fixedPage.Height = Design.PageHeight
        fixedPage.PageNo = PageNo

        Dim PageBorder As New InsightRenderRectangle()
        PageBorder.Stroke = Design.PageBorderStroke
        ' The border is the page size less the right and bottom margins, placed at the top and
        ' left margins; a page 800 wide with a right margin of 40 gets a border 760 wide.
        PageBorder.Width = Design.PageWidth - Design.RightMargin
        PageBorder.Height = Design.PageHeight - Design.BottomMargin
        PageBorder.Opacity = 1
        PageBorder.Fill = Design.Background
        ' None hides the border by giving it zero thickness and the background colour. Fine also
        ' has zero thickness but keeps its stroke. Thin, Medium and Thick use 1, 3 and 6.
        Select Case Design.PageBorder
            Case ReportTypes.PageBorderTypeEnum.None
                PageBorder.StrokeThickness = 0
                PageBorder.Stroke = Design.Background
            Case ReportTypes.PageBorderTypeEnum.Fine
                PageBorder.StrokeThickness = 0
            Case ReportTypes.PageBorderTypeEnum.Thin
                PageBorder.StrokeThickness = 1
            Case ReportTypes.PageBorderTypeEnum.Medium
                PageBorder.StrokeThickness = 3
            Case ReportTypes.PageBorderTypeEnum.Thick
                PageBorder.StrokeThickness = 6
        End Select
        fixedPage.Children.Add(PageBorder)

        PageBorder.Top = Design.TopMargin
        PageBorder.Left = Design.LeftMargin

        'Add the Page Header and Footer
        Dim PageHeader = New Header(Report)
        ' A fresh header and footer object is built for every page by cloning the report's page
        ' header and footer, and is then evaluated with this page's row.
        Report.PageHeader.Clone(PageHeader)
        Dim PageFooter = New Footer(Report)

        Report.PageFooter.Clone(PageFooter)

        Dim CurrentSegment As SegmentBase = Area.Parent
        ' Inside a sub-report, the row comes from the band that holds the sub-report. The walk
        ' goes up through every parent, and each InsightSubReport met sets the rows again, so the
        ' outermost one decides. Any failure is ignored and the rows stay unset.
        If inSubreport Then
            'Use the data of the band that holds the sub report
            Try
                While Not CurrentSegment Is Nothing
                    If TypeOf CurrentSegment Is InsightSubReport Then
                        PageHeader.DataRow = CType(CurrentSegment.Parent, SegmentBase).Header.DataRow
                        PageFooter.DataRow = CType(CurrentSegment.Parent, SegmentBase).Footer.DataRow
                        EvaluateAreaFields(PageHeader, CType(CurrentSegment.Parent, SegmentBase).Header.DataRow, ReportTypes.ReportStageEnum.WriteReport)
                        EvaluateAreaFields(PageFooter, CType(CurrentSegment.Parent, SegmentBase).Footer.DataRow, ReportTypes.ReportStageEnum.WriteReport)
                    End If
                    CurrentSegment = CurrentSegment.Parent
                End While
            Catch ex As Exception
            End Try
        Else
            ' Outside sub-reports, the area that caused the page break supplies the row for the
            ' page header and footer fields.
            PageHeader.DataRow = Area.DataRow
            PageFooter.DataRow = Area.DataRow
            EvaluateAreaFields(PageHeader, Area.DataRow, ReportTypes.ReportStageEnum.WriteReport)
            EvaluateAreaFields(PageFooter, Area.DataRow, ReportTypes.ReportStageEnum.WriteReport)
        End If

        If PageHeader.Visible(PageHeader.Report.EvaluateClassInstance, PageHeader.DataRow) Then
            ' The page header is drawn from position 0 and advances vPagePosition by its height.
            ' Passing True as the first argument stops its sub-areas from asking for yet another
            ' page.
            AddReportArea(True, False, CurLevel, PageHeader, vPagePosition, hPagePosition, fixedPage, fixedDocument, inSubreport)
        End If

        If PageFooter.Visible(PageFooter.Report.EvaluateClassInstance, PageFooter.DataRow) Then
            ' The page footer uses a separate position variable, so drawing it does not move
            ' vPagePosition. With a page height of 1100, a bottom margin of 40 and a footer of 30,
            ' it starts at 1030.
            Dim PageFooterPosition As Int32 = Design.PageHeight - Design.BottomMargin - Report.PageFooter(Report.EvaluateClassInstance)
            AddReportArea(True, False, CurLevel, PageFooter, PageFooterPosition, hPagePosition, fixedPage, fixedDocument, inSubreport)
        End If

        'Find the parent band(s) that have PageHeaderRepeat Set
        'Will also need to ensure that the real area shapes have been added once only.
        CurrentSegment = Area.Parent
        Dim CurrentLevel As Int32 = CurLevel
        Dim ListOfBandsToInsertOnNewPage As New List(Of SegmentBase)
        While Not CurrentSegment Is Nothing

            ' And binds tighter than Or, so this reads as two cases. For a header area, the area's
            ' own segment and its ancestors qualify; for any other area, only ancestors at lower
            ' level numbers qualify. CurrentLevel falls by one with each step up.
            If CurrentLevel < CurLevel And Not TypeOf Area Is Header Or CurrentLevel <= CurLevel And TypeOf Area Is Header Then
                ' Only visible headers marked RepeatOnPageBreak qualify. Each one is inserted at
                ' the front of the list, so outer headers are drawn before inner ones.
                If CurrentSegment.Header.Visible(CurrentSegment.Report.EvaluateClassInstance, CurrentSegment.Header.DataRow) And CurrentSegment.Header.RepeatOnPageBreak Then
                    'CurrentSegment.Header.DataRow won't have been set in the band header
                    ListOfBandsToInsertOnNewPage.Insert(0, CurrentSegment)
                End If
            End If

            CurrentSegment = CurrentSegment.Parent
            CurrentLevel -= 1
        End While

        'Get first level page header to take into account top level shapes in header 
        For Each CurrentSegment In ListOfBandsToInsertOnNewPage
            ' When shapes are queued, any shape belonging to a repeated header is taken off the
            ' continuation path: its queued drawing is dropped and its name remembered, because
            ' redrawing the header adds the shape again.
            If ShapeDrawings.Count > 0 Then  'The may be fixed shapes at the page header level that do not come through in the lower level live shapes
                For Each SubArea In CurrentSegment.Header.SubAreas
                    For Each dspObject As DisplayObject In SubArea.DisplayObjects
                        If dspObject.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Shape Then
                            For SD = 0 To ShapeDrawings.Count - 1
                                If ShapeDrawings(SD).DisplayShape.Name = dspObject.Name Then
                                    ReinstatedDrawings.Add(ShapeDrawings(SD))
                                    Exit For
                                End If
                            Next SD
                            ReinstatedShapes.Add(dspObject.Name)
                        End If
                    Next dspObject
                Next SubArea
            End If

            ' Repeated headers are drawn one after another below the page header, all at the
            ' current level.
            AddReportArea(True, False, CurLevel, CurrentSegment.Header, vPagePosition, hPagePosition, fixedPage, fixedDocument, inSubreport)

        Next CurrentSegment


        ' Page-header shapes and shapes of repeated headers leave the queue, so only shapes still
        ' running from the body remain.
        For Each SD As ShapeDrawing In ReinstatedDrawings
            ShapeDrawings.Remove(SD)
        Next


        Try
            For SDIndex = 0 To ShapeDrawings.Count - 1
                ' Not applies to the whole comparison, so this selects shapes whose grandparent
                ' name does not contain "PageHeader" and that were not reinstated above. Each one
                ' is redrawn as a new render object at the top of the content area, just below the
                ' page header. Its VerticalOffset becomes the page header height, so later
                ' stretching measures from there.
                If Not ShapeDrawings(SDIndex).DisplayShape.Parent.Parent.Name.IndexOf("PageHeader") <> -1 And Not ReinstatedShapes.Contains(ShapeDrawings(SDIndex).DisplayShape.Name) Then
                    If TypeOf ShapeDrawings(SDIndex).InsightRenderObject Is InsightRenderLine Then
                        Dim ShapeLine As New InsightRenderLine
                        ShapeLine.Stroke = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).Stroke
                        ShapeLine.Opacity = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).Opacity
                        ShapeLine.x1 = 0
                        ShapeLine.x2 = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).x2
                        ShapeLine.y1 = 0
                        ShapeLine.y2 = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderLine).y2

                        ShapeLine.Top = Design.TopMargin + Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                        ShapeLine.Left = Design.LeftMargin + ShapeDrawings(SDIndex).HorizontalOffset
                        fixedPage.Children.Add(ShapeLine)
                        ShapeDrawings(SDIndex).InsightRenderObject = ShapeLine
                        ShapeDrawings(SDIndex).VerticalOffset = Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                    Else
                        Dim ShapeRectangle As New InsightRenderRectangle

                        ShapeRectangle.Fill = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Fill
                        ShapeRectangle.Stroke = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Stroke
                        ShapeRectangle.Opacity = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Opacity
                        ShapeRectangle.Width = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Width
                        ShapeRectangle.Height = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).Height
                        ShapeRectangle.Top = Design.TopMargin + Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                        ShapeRectangle.Left = Design.LeftMargin + ShapeDrawings(SDIndex).HorizontalOffset
                        ShapeRectangle.RadiusX = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).RadiusX
                        ShapeRectangle.RadiusY = CType(ShapeDrawings(SDIndex).InsightRenderObject, InsightRenderRectangle).RadiusY

                        fixedPage.Children.Add(ShapeRectangle)
                        ShapeDrawings(SDIndex).InsightRenderObject = ShapeRectangle
                        ShapeDrawings(SDIndex).VerticalOffset = Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


        ' When a bottom-of-page footer triggered the break, the returned position places that
        ' footer directly above the page footer, matching the rule in ProcessDetailBands.
        If TypeOf Area Is Footer AndAlso CType(Area, Footer).BottomOfPage Then
            Dim SegmentFooterHeight As Int32 = GetAreaActualHeight(Area)
            vPagePosition = Report.UseableHeight - Design.PageFooter(Report.EvaluateClassInstance, Design.PageFooter.DataRow) - SegmentFooterHeight
        End If


        'Add the watermark
        If Not Design.Watermark = "" Then
            Dim WaterMarkLabel As New InsightRenderLabel
            WaterMarkLabel.Width = CInt(Design.UseableWidth * 1.75)
            WaterMarkLabel.Height = 200
            WaterMarkLabel.TextHAlignment = TextAlignment.Center
            WaterMarkLabel.TextVAlignment = VerticalAlignment.Bottom
            WaterMarkLabel.FontFamilyName = "Arial"
            WaterMarkLabel.FontSize = 144
            WaterMarkLabel.Opacity = 0.25
            WaterMarkLabel.Top = -20
            WaterMarkLabel.Left = 100
            WaterMarkLabel.Background = Brushes.Transparent
            WaterMarkLabel.Foreground = New SolidColorBrush(Color.FromScRgb(0.3, 1, 0, 0))
            WaterMarkLabel.Text = Design.Watermark
            WaterMarkLabel.Angle = 55
            fixedPage.Children.Add(WaterMarkLabel)
        End If

        'Add the report version label
        If Design.isReport AndAlso Design.asReport.IncludeReportName Then
            Dim ReportNameLabel As New InsightRenderLabel
            ReportNameLabel.Width = CInt(Design.UseableWidth)
            ReportNameLabel.Height = 20
            ReportNameLabel.TextHAlignment = TextAlignment.Left
            ReportNameLabel.TextVAlignment = VerticalAlignment.Bottom
            ReportNameLabel.FontFamilyName = "Arial"
            ReportNameLabel.FontSize = 8
            ReportNameLabel.Opacity = 0.25
            ReportNameLabel.Top = Design.PageHeight - Design.BottomMargin
            ReportNameLabel.Left = Design.LeftMargin
            ReportNameLabel.Background = Brushes.Transparent
            ReportNameLabel.Foreground = Brushes.Black
            ReportNameLabel.Text = Design.asReport.ReportSource & " " & Design.Name & " V" & Design.asReport.DefinitionXMLVersion & "." & Design.VersionMajor & "." & Design.VersionMinor
            fixedPage.Children.Add(ReportNameLabel)
        End If

        'Ad the page to the document
        fixedDocument.Pages.Add(fixedPage)

        ' The returned position lies below the page header and any repeated headers, which is
        ' where the caller continues.
        Return vPagePosition
    End Function

    ''' <summary>
    ''' Convenience overload that uses the area's visible height as its actual height. hPagePosition
    ''' is taken by value here, so the caller's column does not change through this overload.
    ''' </summary>
    Private Function AddReportArea(InNewPage As Boolean, ByRef NewPageReq As Boolean, Level As Int32, Area As AreaBase, ByRef vPagePosition As Int32, hPagePosition As Int32, ByRef fixedPage As InsightRenderPage, ByRef FixedDocument As InsightRenderDocument, inSubReport As Boolean) As Int32

        Return AddReportArea(InNewPage, NewPageReq, Level, Area, vPagePosition, hPagePosition, fixedPage, FixedDocument, inSubReport, Area.VisibleHeight(Area.Report.EvaluateClassInstance, Area.DataRow))

    End Function
    ''' <summary>
    ''' Draws the visible sub-areas of one area at the current position and advances vPagePosition
    ''' past it. Each sub-area may first trigger a page break. Each display object then becomes a
    ''' render object at TopMargin + vPagePosition + SubAreaOffset + VertOffset, placed left either
    ''' from the column plus the left margin or back from the right page edge. The return value is
    ''' where the area started after any break, or 0 when nothing was visible.
    ''' </summary>
    Private Function AddReportArea(FromStartOfNewPage As Boolean, ByRef NewPageReq As Boolean, Level As Int32, Area As AreaBase, ByRef vPagePosition As Int32, ByRef hPagePosition As Int32, ByRef fixedPage As InsightRenderPage, ByRef FixedDocument As InsightRenderDocument, inSubReport As Boolean, AreaActualHeight As Int32) As Int32

        Dim vPagePositionStart As Int32 = 0
        'Note we could have a problem here with how we are handling keep together. We are not calculating for the 1st sub area if this is a subarea.
        'We need to find a way for any keep together header to check for size without the 1st subarea height, i.e. we need to find first detail rather than sub area
        Dim MasterRecords As Int32

        ' A zero visible height skips the whole area and leaves the position untouched.
        If Area.VisibleHeight(Area.Report.EvaluateClassInstance, Area.DataRow) Then
            Dim DisplayObjectCount As Int32 = 0
            Dim SubAreaOffset As Int16 = 0
            Dim SubAreaVertOffset As Int32 = 0
            'Drawn the Bands background and borders

            'if there is a subarea on a footer and beneath the bottom then draw the shape with the left top aligned to the top of the page
            'We should only check the visibility of the subarea through its borders and backgrop if they are to be displayed otherwise we should just insert a new page
            'A more general solution would be for the page flow to check the visibility of the areas and just stick to these margins rather than resetting the footer position
            For Each SubArea In Area.SubAreas
                ' Hidden sub-areas are skipped entirely and add nothing to the height.
                If SubArea.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                    'Check to see if we are starting a new page


                    If Area.GetType Is GetType(Footer) AndAlso Area.Parent.GetType Is GetType(InsightReport) Then
                        'We do not need to do anything as this is the last sub area of the report.

                        vPagePositionStart = vPagePosition
                    Else
                        ' The report's own footer needs no break check. For other areas, a
                        ' sub-area that asks for a new page gets one, unless the area is being
                        ' drawn while a page is being started, which keeps NewPage from recursing.
                        If Not FromStartOfNewPage AndAlso SubArea.NewPage(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                            'We need to start a new page
                            vPagePosition = NewPage(FixedDocument, fixedPage, Area, vPagePosition, hPagePosition, Level, inSubReport)
                            NewPageReq = False

                            vPagePositionStart = vPagePosition
                            ' After the break, earlier sub-areas no longer count, so the offset
                            ' restarts at the top of the new page's content.
                            SubAreaOffset = 0 ' So that the subareas start again

                        Else
                            ' The fit test uses the whole area's height for each sub-area. With a
                            ' page height of 1100, a bottom margin of 40 and a page footer of 30,
                            ' an area of 50 at position 1000 reaches 1050, which passes 1030, so a
                            ' new page is opened.
                            If NewPageReq Or (vPagePosition + Area.VisibleHeight(Area.Report.EvaluateClassInstance, Area.DataRow) > Design.PageHeight - Design.BottomMargin - Design.PageFooter(Area.Report.EvaluateClassInstance, Area.DataRow)) Then
                                vPagePosition = NewPage(FixedDocument, fixedPage, Area, vPagePosition, hPagePosition, Level, inSubReport)
                                NewPageReq = False
                            End If

                            vPagePositionStart = vPagePosition
                        End If
                    End If

                    ' Tracks the lowest bottom edge (VertOffset plus height) among the objects
                    ' drawn in this sub-area; it sets the advance only when the sub-area can grow.
                    Dim SubAreaRequiredHeight As Int32 = 0

                    For Each DisplayObject In SubArea.DisplayObjects
                        ' Each object is drawn inside its own Try, so a failure loses only that
                        ' object; failures are logged once per message in mErrorMessage.
                        Try
                            Select Case DisplayObject.DisplayObjectType
                                Case ReportTypes.DisplayObjectTypeEnum.SpecialField
                                    Dim SpecialField = DirectCast(DisplayObject, SpecialField)
                                    If SpecialField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then


                                        Select Case SpecialField.SpecialFieldType
                                            ' The page number is drawn empty and filled in when
                                            ' its document is finished in ProcessDetailBands.
                                            Case ReportTypes.SpecialFieldTypeEnum.PageNo
                                                Dim PageNoLabel As New InsightRenderPageNo
                                                PageNoLabel.Text = ""
                                                PageNoLabel.Width = SpecialField.Width
                                                PageNoLabel.Height = SpecialField.Height
                                                PageNoLabel.TextHAlignment = SpecialField.TextAlignment
                                                PageNoLabel.TextVAlignment = SpecialField.VerticalAlignment
                                                PageNoLabel.FontFamilyName = SpecialField.FontFamilyName
                                                PageNoLabel.FontSize = SpecialField.FontSize
                                                PageNoLabel.FontStyle = SpecialField.FontStyle
                                                PageNoLabel.Fontweight = SpecialField.FontWeight
                                                PageNoLabel.TextDecoration = SpecialField.TextDecoration
                                                PageNoLabel.Foreground = SpecialField.Foreground
                                                PageNoLabel.Background = SpecialField.Background
                                                PageNoLabel.Opacity = SpecialField.Opacity
                                                PageNoLabel.TopBorder = SpecialField.TopBorder
                                                PageNoLabel.BottomBorder = SpecialField.BottomBorder
                                                PageNoLabel.LeftBorder = SpecialField.LeftBorder
                                                PageNoLabel.RightBorder = SpecialField.RightBorder
                                                PageNoLabel.BorderStroke = SpecialField.BorderStroke
                                                PageNoLabel.BorderStrokeThickness = SpecialField.BorderStrokeThickness
                                                PageNoLabel.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + SpecialField.VertOffset, Int16)

                                                If SpecialField.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    PageNoLabel.Left = hPagePosition + Design.LeftMargin + SpecialField.HorizOffset
                                                Else
                                                    ' Right-aligned objects ignore the column and
                                                    ' measure HorizOffset back from the right page edge.
                                                    PageNoLabel.Left = Design.PageWidth - SpecialField.HorizOffset - SpecialField.Width
                                                End If

                                                PageNoLabel.Format = SpecialField.Format
                                                fixedPage.Children.Add(PageNoLabel)

                                                If CType(SpecialField.VertOffset + SpecialField.Height, Int16) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(SpecialField.VertOffset + SpecialField.Height, Int16)

                                            Case ReportTypes.SpecialFieldTypeEnum.CurrentDate
                                                ' The current date uses the ordinary field label
                                                ' path, so it gets its text from EvaluateField like
                                                ' any other field.
                                                CreateBaseFieldLabel(Level, Area, DisplayObject, SubAreaOffset, SubAreaRequiredHeight, vPagePosition, hPagePosition, fixedPage)
                                        End Select
                                    End If
                                ' All field kinds share CreateBaseFieldLabel, which also handles
                                ' growing text and hide-if-duplicated.
                                Case ReportTypes.DisplayObjectTypeEnum.DataField, ReportTypes.DisplayObjectTypeEnum.TextField, ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.LocalField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                    CreateBaseFieldLabel(Level, Area, DisplayObject, SubAreaOffset, SubAreaRequiredHeight, vPagePosition, hPagePosition, fixedPage)
                                Case ReportTypes.DisplayObjectTypeEnum.FormControl

                                    Dim FormControl As BasicFormControl = DirectCast(DisplayObject, BasicFormControl)

                                    ' The property setter runs for this row before visibility is
                                    ' tested, so formula-driven properties apply to both the test
                                    ' and the drawing.
                                    FormControl.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
                                    If FormControl.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then

                                        Select Case FormControl.FormControlType
                                            Case ReportTypes.FormControlTypeEnum.Label
                                                Dim Label As New InsightRenderLabel
                                                Label.Width = FormControl.Width
                                                Label.Height = FormControl.Height
                                                Label.TextHAlignment = FormControl.TextAlignment
                                                Label.TextVAlignment = FormControl.VerticalAlignment
                                                Label.FontFamilyName = FormControl.FontFamilyName
                                                Label.FontSize = FormControl.FontSize
                                                Label.FontStyle = FormControl.FontStyle
                                                Label.Fontweight = FormControl.FontWeight
                                                Label.TextDecoration = FormControl.TextDecoration
                                                Label.MultiLine = FormControl.MultiLine
                                                Label.Foreground = FormControl.Foreground
                                                Label.Background = FormControl.Background
                                                Label.Opacity = FormControl.Opacity
                                                Label.TopBorder = FormControl.TopBorder
                                                Label.BottomBorder = FormControl.BottomBorder
                                                Label.LeftBorder = FormControl.LeftBorder
                                                Label.RightBorder = FormControl.RightBorder
                                                Label.BorderStroke = FormControl.BorderStroke
                                                Label.BorderStrokeThickness = FormControl.BorderStrokeThickness
                                                Label.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + FormControl.VertOffset, Int16)
                                                Label.Text = DirectCast(FormControl, LabelFormControl).Text
                                                If FormControl.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    Label.Left = hPagePosition + Design.LeftMargin + FormControl.HorizOffset
                                                Else
                                                    Label.Left = Design.PageWidth - FormControl.HorizOffset - FormControl.Width
                                                End If
                                                Label.Angle = FormControl.Angle
                                                fixedPage.Children.Add(Label)

                                                If CType(FormControl.VertOffset + FormControl.Height, Int16) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(FormControl.VertOffset + FormControl.Height, Int16)
                                            Case ReportTypes.FormControlTypeEnum.TextBox
                                                Dim TextBox As New InsightRenderFormTextBox()
                                                TextBox.Width = FormControl.Width
                                                TextBox.Height = FormControl.Height
                                                TextBox.TextHAlignment = FormControl.TextAlignment
                                                TextBox.TextVAlignment = FormControl.VerticalAlignment
                                                TextBox.FontFamilyName = FormControl.FontFamilyName
                                                TextBox.FontSize = FormControl.FontSize
                                                TextBox.FontStyle = FormControl.FontStyle
                                                TextBox.Fontweight = FormControl.FontWeight
                                                TextBox.TextDecoration = FormControl.TextDecoration
                                                TextBox.MultiLine = FormControl.MultiLine
                                                TextBox.Foreground = FormControl.Foreground
                                                TextBox.Background = FormControl.Background
                                                TextBox.Opacity = FormControl.Opacity
                                                TextBox.TopBorder = FormControl.TopBorder
                                                TextBox.BottomBorder = FormControl.BottomBorder
                                                TextBox.LeftBorder = FormControl.LeftBorder
                                                TextBox.RightBorder = FormControl.RightBorder
                                                TextBox.BorderStroke = FormControl.BorderStroke
                                                TextBox.BorderStrokeThickness = FormControl.BorderStrokeThickness
                                                TextBox.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + FormControl.VertOffset, Int16)
                                                TextBox.Text = DirectCast(FormControl, TextBoxFormControl).Text
                                                If FormControl.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    TextBox.Left = hPagePosition + Design.LeftMargin + FormControl.HorizOffset
                                                Else
                                                    TextBox.Left = Design.PageWidth - FormControl.HorizOffset - FormControl.Width
                                                End If
                                                TextBox.Angle = FormControl.Angle
                                                fixedPage.Children.Add(TextBox)

                                                If CType(FormControl.VertOffset + FormControl.Height, Int16) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(FormControl.VertOffset + FormControl.Height, Int16)
                                            Case ReportTypes.FormControlTypeEnum.CheckBox
                                                Dim CheckBox As New InsightRenderFormCheckBox()
                                                CheckBox.Width = FormControl.Width
                                                CheckBox.Height = FormControl.Height
                                                CheckBox.TextHAlignment = FormControl.TextAlignment
                                                CheckBox.TextVAlignment = FormControl.VerticalAlignment
                                                CheckBox.FontFamilyName = FormControl.FontFamilyName
                                                CheckBox.FontSize = FormControl.FontSize
                                                CheckBox.FontStyle = FormControl.FontStyle
                                                CheckBox.Fontweight = FormControl.FontWeight
                                                CheckBox.TextDecoration = FormControl.TextDecoration
                                                CheckBox.Checked = DirectCast(FormControl, CheckBoxFormControl).Checked
                                                CheckBox.Foreground = FormControl.Foreground
                                                CheckBox.Background = FormControl.Background
                                                CheckBox.Opacity = FormControl.Opacity
                                                CheckBox.TopBorder = FormControl.TopBorder
                                                CheckBox.BottomBorder = FormControl.BottomBorder
                                                CheckBox.LeftBorder = FormControl.LeftBorder
                                                CheckBox.RightBorder = FormControl.RightBorder
                                                CheckBox.BorderStroke = FormControl.BorderStroke
                                                CheckBox.BorderStrokeThickness = FormControl.BorderStrokeThickness
                                                CheckBox.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + FormControl.VertOffset, Int16)
                                                CheckBox.Text = DirectCast(FormControl, CheckBoxFormControl).Text
                                                If FormControl.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    CheckBox.Left = hPagePosition + Design.LeftMargin + FormControl.HorizOffset
                                                Else
                                                    CheckBox.Left = Design.PageWidth - FormControl.HorizOffset - FormControl.Width
                                                End If
                                                CheckBox.Angle = FormControl.Angle
                                                fixedPage.Children.Add(CheckBox)

                                                If CType(FormControl.VertOffset + FormControl.Height, Int16) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(FormControl.VertOffset + FormControl.Height, Int16)
                                            Case ReportTypes.FormControlTypeEnum.RadioButton
                                                Dim RadioButton As New InsightRenderFormRadioButton()
                                                RadioButton.Width = FormControl.Width
                                                RadioButton.Height = FormControl.Height
                                                RadioButton.TextHAlignment = FormControl.TextAlignment
                                                RadioButton.TextVAlignment = FormControl.VerticalAlignment
                                                RadioButton.FontFamilyName = FormControl.FontFamilyName
                                                RadioButton.FontSize = FormControl.FontSize
                                                RadioButton.FontStyle = FormControl.FontStyle
                                                RadioButton.Fontweight = FormControl.FontWeight
                                                RadioButton.TextDecoration = FormControl.TextDecoration
                                                RadioButton.Foreground = FormControl.Foreground
                                                RadioButton.Background = FormControl.Background
                                                RadioButton.Opacity = FormControl.Opacity
                                                RadioButton.TopBorder = FormControl.TopBorder
                                                RadioButton.BottomBorder = FormControl.BottomBorder
                                                RadioButton.LeftBorder = FormControl.LeftBorder
                                                RadioButton.RightBorder = FormControl.RightBorder
                                                RadioButton.BorderStroke = FormControl.BorderStroke
                                                RadioButton.BorderStrokeThickness = FormControl.BorderStrokeThickness
                                                RadioButton.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + FormControl.VertOffset, Int16)
                                                If FormControl.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    RadioButton.Left = hPagePosition + Design.LeftMargin + FormControl.HorizOffset
                                                Else
                                                    RadioButton.Left = Design.PageWidth - FormControl.HorizOffset - FormControl.Width
                                                End If
                                                RadioButton.Angle = FormControl.Angle

                                                ' The radio button receives the value list and the
                                                ' selected index from the design control.
                                                RadioButton.ValueList = DirectCast(FormControl, RadioButtonFormControl).ValueList
                                                RadioButton.ValueIndex = DirectCast(FormControl, RadioButtonFormControl).ValueIndex

                                                fixedPage.Children.Add(RadioButton)

                                                If CType(FormControl.VertOffset + FormControl.Height, Int16) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(FormControl.VertOffset + FormControl.Height, Int16)
                                            Case ReportTypes.FormControlTypeEnum.DropDown
                                                Dim DropDown As New InsightRenderFormDropDown()
                                                DropDown.Width = FormControl.Width
                                                DropDown.Height = FormControl.Height
                                                DropDown.TextHAlignment = FormControl.TextAlignment
                                                DropDown.TextVAlignment = FormControl.VerticalAlignment
                                                DropDown.FontFamilyName = FormControl.FontFamilyName
                                                DropDown.FontSize = FormControl.FontSize
                                                DropDown.FontStyle = FormControl.FontStyle
                                                DropDown.Fontweight = FormControl.FontWeight
                                                DropDown.TextDecoration = FormControl.TextDecoration
                                                DropDown.Foreground = FormControl.Foreground
                                                DropDown.Background = FormControl.Background
                                                DropDown.Opacity = FormControl.Opacity
                                                DropDown.TopBorder = FormControl.TopBorder
                                                DropDown.BottomBorder = FormControl.BottomBorder
                                                DropDown.LeftBorder = FormControl.LeftBorder
                                                DropDown.RightBorder = FormControl.RightBorder
                                                DropDown.BorderStroke = FormControl.BorderStroke
                                                DropDown.BorderStrokeThickness = FormControl.BorderStrokeThickness
                                                DropDown.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + FormControl.VertOffset, Int16)
                                                If FormControl.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    DropDown.Left = hPagePosition + Design.LeftMargin + FormControl.HorizOffset
                                                Else
                                                    DropDown.Left = Design.PageWidth - FormControl.HorizOffset - FormControl.Width
                                                End If
                                                DropDown.Angle = FormControl.Angle

                                                ' The drop-down receives the value list and the
                                                ' selected value from the design control.
                                                DropDown.ValueList = DirectCast(FormControl, DropDownFormControl).ValueList
                                                DropDown.SelectedValue = DirectCast(FormControl, DropDownFormControl).SelectedValue

                                                fixedPage.Children.Add(DropDown)

                                                If CType(FormControl.VertOffset + FormControl.Height, Int16) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(FormControl.VertOffset + FormControl.Height, Int16)

                                        End Select
                                    End If
                                Case ReportTypes.DisplayObjectTypeEnum.Shape
                                    'We are going to take care of the line height overruns here. Unless the shape has its bottom on a subArea then the shape will not have
                                    'Turned page.

                                    Dim BasicShapeClass As BasicShape = DirectCast(DisplayObject, BasicShape)
                                    ' Rectangles run the property setter on the design shape
                                    ' itself. Lines and charts run it on a copy made by
                                    ' CloneShape, named Modified_ plus the shape name, and are
                                    ' drawn from that copy.
                                    Select Case BasicShapeClass.ShapeType
                                        Case ReportTypes.ShapeTypeEnum.Rectangle

                                            'We must calculate the property for the line class rather than the base shape class
                                            BasicShapeClass.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
                                            If BasicShapeClass.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                                Dim Rectangle As New InsightRenderRectangle()
                                                Rectangle.Width = BasicShapeClass.Width
                                                Rectangle.Height = BasicShapeClass.Height
                                                Rectangle.Opacity = BasicShapeClass.Opacity
                                                Rectangle.Fill = BasicShapeClass.Background
                                                Rectangle.Stroke = BasicShapeClass.Foreground
                                                Rectangle.StrokeThickness = 1
                                                Rectangle.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + BasicShapeClass.VertOffset, Int16)

                                                If BasicShapeClass.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    Rectangle.Left = hPagePosition + Design.LeftMargin + BasicShapeClass.HorizOffset
                                                Else
                                                    Rectangle.Left = Design.PageWidth - BasicShapeClass.HorizOffset - BasicShapeClass.Width
                                                End If
                                                Rectangle.RadiusX = DirectCast(BasicShapeClass, RectangleShape).RadiusX
                                                Rectangle.RadiusY = DirectCast(BasicShapeClass, RectangleShape).RadiusY
                                                fixedPage.Children.Add(Rectangle)
                                                ' A shape whose bottom lies in another sub-area is
                                                ' queued with its start position, relative to the
                                                ' content area and without margins, so it can be
                                                ' stretched later. A shape ending in this sub-area
                                                ' is drawn at its design size only.
                                                If SubArea.Name <> BasicShapeClass.BottomSubArea Then
                                                    ShapeDrawings.Add(New ShapeDrawing(BasicShapeClass, Rectangle, vPagePosition + SubAreaOffset + BasicShapeClass.VertOffset, hPagePosition + BasicShapeClass.HorizOffset))
                                                End If
                                            End If

                                        Case ReportTypes.ShapeTypeEnum.Line

                                            Dim BasicLineShape As New BasicShape(BasicShapeClass.Parent, DisplayObject.DisplayObjectType, "Modified_" & BasicShapeClass.Name)


                                            'We must calculate the property for the line class rather than the base shape class
                                            BasicShapeClass.CloneShape(BasicLineShape)

                                            BasicLineShape.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
                                            If BasicLineShape.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                                Dim Line As New InsightRenderLine()
                                                Line.Opacity = BasicLineShape.Opacity
                                                Line.Stroke = BasicLineShape.Foreground
                                                Line.y1 = CType(Design.TopMargin + vPagePosition + SubAreaOffset + BasicLineShape.VertOffset, Int16)

                                                If BasicLineShape.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    Line.x1 = hPagePosition + Design.LeftMargin + BasicLineShape.HorizOffset
                                                Else
                                                    Line.x1 = Design.PageWidth - BasicShapeClass.HorizOffset - BasicLineShape.Width
                                                End If
                                                Line.x2 = CType(Line.x1 + BasicLineShape.Width - 1, Int16)
                                                Line.y2 = CType(Line.y1 + BasicLineShape.Height - 1, Int16)
                                                fixedPage.Children.Add(Line)
                                                If SubArea.Name <> BasicShapeClass.BottomSubArea Then
                                                    ShapeDrawings.Add(New ShapeDrawing(DirectCast(DisplayObject, BasicShape), Line, vPagePosition + SubAreaOffset + DisplayObject.VertOffset, hPagePosition + DisplayObject.HorizOffset))
                                                End If
                                            End If
                                        Case ReportTypes.ShapeTypeEnum.Chart

                                            Dim BasicChartShape As New BasicShape(BasicShapeClass.Parent, DisplayObject.DisplayObjectType, "Modified_" & BasicShapeClass.Name)

                                            'We must calculate the property for the line class rather than the base shape class
                                            BasicShapeClass.CloneShape(BasicChartShape)

                                            BasicChartShape.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)

                                            If BasicChartShape.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                                Dim ChartRenderObj As New InsightRenderChart
                                                ChartRenderObj.ChartSetting = DirectCast(DisplayObject, ChartShape).ChartSetting
                                                ChartRenderObj.Opacity = DisplayObject.Opacity
                                                ChartRenderObj.Width = DisplayObject.Width
                                                ChartRenderObj.Height = DisplayObject.Height
                                                ChartRenderObj.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + BasicChartShape.VertOffset, Int16)

                                                If BasicChartShape.HorizontalAlignment = HorizontalAlignment.Left Then
                                                    ChartRenderObj.Left = hPagePosition + Design.LeftMargin + BasicChartShape.HorizOffset
                                                Else
                                                    ChartRenderObj.Left = Design.PageWidth - BasicChartShape.HorizOffset - BasicChartShape.Width
                                                End If

                                                fixedPage.Children.Add(ChartRenderObj)

                                                If SubArea.Name <> BasicShapeClass.BottomSubArea Then
                                                    ShapeDrawings.Add(New ShapeDrawing(DirectCast(DisplayObject, BasicShape), ChartRenderObj, vPagePosition + SubAreaOffset + DisplayObject.VertOffset, hPagePosition + DisplayObject.HorizOffset))
                                                End If
                                            End If
                                    End Select
                                Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                    Dim SubReport = DirectCast(DisplayObject, SubReport)
                                    If SubReport.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then

                                        ' The sub-report is laid out into a local position that
                                        ' starts at its place in the sub-area, and the distance
                                        ' that position moves is the height it used. Starting at
                                        ' 300 and ending at 420 uses 120; with a VertOffset of 10,
                                        ' the sub-area needs 130.
                                        Dim subAreaVSegmentPosition As Int32 = vPagePosition + SubAreaOffset + SubReport.VertOffset
                                        ' Laid out one level deeper with inSubreport set, which
                                        ' suppresses progress and document publishing.
                                        ' MasterRecords here is the local variable left at 0,
                                        ' which that progress calculation then never reads.
                                        ProcessDetailBands(MasterRecords, Level + 1, SubReport.InsightSubReport, subAreaVSegmentPosition, hPagePosition + SubReport.HorizOffset, FixedDocument, fixedPage, NewPageReq, True)
                                        Dim subAreaActualHeight As Int32 = subAreaVSegmentPosition - (vPagePosition + SubAreaOffset + SubReport.VertOffset)
                                        If SubReport.VertOffset + subAreaActualHeight > SubAreaRequiredHeight Then SubAreaRequiredHeight = SubReport.VertOffset + subAreaActualHeight

                                    End If
                                Case ReportTypes.DisplayObjectTypeEnum.Image
                                    Dim ImageObject = DirectCast(DisplayObject, ImageDisplay)
                                    If ImageObject.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then

                                        Dim ImageRenderObject As New InsightRenderImage
                                        ImageRenderObject.Opacity = DisplayObject.Opacity
                                        ImageRenderObject.Width = DisplayObject.Width
                                        ImageRenderObject.Height = DisplayObject.Height
                                        ' The image is passed to the renderer by its key.
                                        ImageRenderObject.ImageName = DirectCast(DisplayObject, ImageDisplay).ImageKey

                                        ImageRenderObject.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + ImageObject.VertOffset, Int16)

                                        If ImageObject.HorizontalAlignment = HorizontalAlignment.Left Then
                                            ImageRenderObject.Left = hPagePosition + Design.LeftMargin + ImageObject.HorizOffset
                                        Else
                                            ImageRenderObject.Left = Design.PageWidth - ImageObject.HorizOffset - ImageObject.Width
                                        End If

                                        fixedPage.Children.Add(ImageRenderObject)

                                        If DisplayObject.VertOffset + DisplayObject.Height > SubAreaRequiredHeight Then
                                            SubAreaRequiredHeight = DisplayObject.VertOffset + DisplayObject.Height
                                        End If
                                    End If
                            End Select
                        Catch ex As Exception

                            'With an ReportTypes.ReportStageEnum.WritePages pass subreports will fail on the parent segment so we are going to trap a unique message once or
                            'all we are effectively telling the user is that the segment cannot be written - No need to intrude on the task. We will explain in the help file

                            If Not mErrorMessage.ContainsKey(ex.Message) Then

                                ' The location names the assembly, report, sub-area and display
                                ' object. It is stored under the exception text, so a failure
                                ' repeated across many rows appears once.
                                Dim errorMessage = $"Code '{New System.Reflection.AssemblyName(Reflection.Assembly.GetExecutingAssembly.FullName).Name}.ReportDocument.{NameOf(AddReportArea)}', Report '{Report.Name}', SubArea '{SubArea.Name}', DisplayObject '{DisplayObject.Name}'"

                                mErrorMessage.Add(ex.Message, errorMessage)
                            End If
                        End Try

                        DisplayObjectCount = DisplayObjectCount + 1
                    Next

                    ' Growing sub-areas advance by the lowest object edge found; fixed ones
                    ' advance by their design height.
                    If SubArea.HeightCanGrow Then
                        SubAreaOffset = SubAreaOffset + SubAreaRequiredHeight
                        SubAreaVertOffset = SubAreaVertOffset + SubAreaRequiredHeight
                    Else
                        SubAreaOffset = SubAreaOffset + SubArea.Height
                        SubAreaVertOffset = SubAreaVertOffset + SubArea.Height
                    End If
                End If
            Next

            ' The advance is the larger of the summed sub-area heights and the actual height
            ' passed in: sub-areas totalling 40 against a measured 75 advance the position by 75.
            ResolveGreaterValue(SubAreaVertOffset, AreaActualHeight)
            vPagePosition = vPagePosition + SubAreaVertOffset
        End If

        Return vPagePositionStart
    End Function

    ''' <summary>
    ''' Creates the text label for one field. The property setter runs first, then the label copies
    ''' the field's style and position, and its text comes from GetFieldEvaluatedData. The text is
    ''' formatted by FormatData when a Format is set, shown as a Medium Date for unformatted dates,
    ''' or used as plain text that may grow in height. Hide-if-duplicated fields are added only when
    ''' their text differs from the last one shown at this level.
    ''' </summary>
    Private Sub CreateBaseFieldLabel(Level As Int32, Area As AreaBase, DisplayObject As DisplayObject, ByRef SubAreaOffset As Int16, ByRef SubAreaRequiredHeight As Int32, ByRef vPagePosition As Int32, hPagePosition As Int32, ByRef fixedPage As InsightRenderPage)

        DisplayObject.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
        Dim DataField = DirectCast(DisplayObject, BaseField)

        If DataField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
            Dim Label As New InsightRenderLabel
            Label.Width = DataField.Width
            Label.Height = DataField.Height
            Label.TextHAlignment = DataField.TextAlignment
            Label.TextVAlignment = DataField.VerticalAlignment
            Label.FontFamilyName = DataField.FontFamilyName
            Label.FontSize = DataField.FontSize
            Label.FontStyle = DataField.FontStyle
            Label.Fontweight = DataField.FontWeight
            Label.TextDecoration = DataField.TextDecoration
            Label.MultiLine = DataField.MultiLine
            Label.Foreground = DataField.Foreground
            Label.Background = DataField.Background
            Label.Opacity = DataField.Opacity
            Label.TopBorder = DataField.TopBorder
            Label.BottomBorder = DataField.BottomBorder
            Label.LeftBorder = DataField.LeftBorder
            Label.RightBorder = DataField.RightBorder
            Label.BorderStroke = DataField.BorderStroke
            Label.BorderStrokeThickness = DataField.BorderStrokeThickness
            Label.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + DataField.VertOffset, Int16)

            If DataField.HorizontalAlignment = HorizontalAlignment.Left Then
                Label.Left = hPagePosition + Design.LeftMargin + DataField.HorizOffset
            Else
                Label.Left = Design.PageWidth - DataField.HorizOffset - DataField.Width
            End If
            Label.Angle = DataField.Angle

            Dim FieldData As Object = GetFieldEvaluatedData(DisplayObject, Area.DataRow)

            If DataField.Format <> "" Then     'Need to format dates, times and other datav    
                Label.Text = FormatData(DataField, FieldData)
            Else
                If DataField.DataType Is GetType(DateTime) Then
                    ' An unformatted date with no value shows as blank.
                    If FieldData Is Nothing Then
                        Label.Text = ""
                    Else
                        Label.Text = Format(FieldData.ToString, "Medium Date")
                    End If
                Else
                    If DataField.HeightCanGrow Then
                        'Ensure that the height has grown sufficiently to display all of the text
                        'even though the length of the data may not be exactly known
                        Dim Width As Int32 = DataField.Width
                        ' A field that can also grow in width is measured against the space up to
                        ' the right margin: 800 - 40 - 100 = 660 for a field at offset 100.
                        If DataField.WidthCanGrow Then Width = Design.PageWidth - Design.RightMargin - DataField.HorizOffset
                        Dim NewHeight As Int32 = 0
                        ' The text is split on carriage returns, and each piece is measured with
                        ' the field's font; a following line feed stays at the start of the next
                        ' piece.
                        Dim SubStrings = FieldData.ToString.Split(Chr(13))
                        For Each SubString In SubStrings
                            Dim stxt As Size = ReportShared.GetTextSize(SubString, DataField.FontFamilyName, DataField.FontSize, DataField.FontStyle, DataField.FontWeight)
                            ' Each piece takes as many rows as its width needs. Text 500 wide in a
                            ' width of 200 takes (499 \ 200) + 1 = 3 rows, so with a row height of
                            ' 16 it adds 48.
                            NewHeight += stxt.Height * ((stxt.Width - 1) \ Width + 1)
                        Next
                        ' Growing never shrinks a field below its design height.
                        If DataField.Height > NewHeight Then NewHeight = DataField.Height
                        Label.Height = NewHeight
                        Label.Width = Width
                    End If
                    ' On a Nothing value, ToString throws in this branch. The per-object Try in
                    ' AddReportArea then records the failure, and the field is not drawn.
                    Label.Text = FieldData.ToString
                End If
            End If

            ' For a hide-if-duplicated field, the text is compared with the last text shown at
            ' this level: the first value is stored and shown, and later ones are shown only when
            ' they differ. These labels do not raise SubAreaRequiredHeight, so they never grow
            ' their sub-area.
            If DataField.HideIfDuplicated(DataField, Area.DataRow) Then
                'Only display if there is a change against the previous
                If ListOfPrevValues.ContainsKey(Level) Then
                    If ListOfPrevValues(Level).ContainsKey(DataField.Name) Then
                        If Not ListOfPrevValues(Level)(DataField.Name) = Label.Text Then
                            fixedPage.Children.Add(Label)
                            ListOfPrevValues(Level)(DataField.Name) = Label.Text

                        End If
                    Else
                        ListOfPrevValues(Level).Add(DataField.Name, Label.Text)
                        fixedPage.Children.Add(Label)
                    End If
                End If
            Else
                fixedPage.Children.Add(Label)
                If DataField.VertOffset + Label.Height > SubAreaRequiredHeight Then SubAreaRequiredHeight = DataField.VertOffset + Label.Height
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empties the remembered values for this level and every deeper one but keeps their
    ''' dictionaries, so clearing level 2 resets levels 2, 3 and 4 and leaves level 1 alone.
    ''' </summary>
    Private Sub ClearFollowingDuplicationValues(Level As Int32)
        For Each KVP In ListOfPrevValues
            If KVP.Key >= Level Then
                KVP.Value.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Evaluates the display objects of one area for a stage. The row is first loaded into the
    ''' compiled evaluation object together with the area's segment. BaseFields are evaluated only
    ''' when their EvaluateDuring matches the stage, while other objects, sub-reports among them,
    ''' are handled on every call. At the GenerateReport stage, a sub-report is filled with the
    ''' child rows that match its link filter.
    ''' </summary>
    Private Sub EvaluateAreaFields(AreaBase As AreaBase, drReportLine As DataRow, ReportStage As ReportTypes.ReportStageEnum)

        If Not drReportLine Is Nothing Then
            Dim rType As Type = AreaBase.Report.EvaluateClassInstance.GetType
            ' The evaluation class must have a LoadDataRow method taking the row and the segment;
            ' it is looked up by name on every call.
            Dim rm As MethodInfo = rType.GetMethod("LoadDataRow")
            rm.Invoke(AreaBase.Report.EvaluateClassInstance, New Object() {drReportLine, AreaBase.Parent})    'AreaBase.Parent is the segment or the cirrent report
        End If

        Dim cc As Int32 = 0
        For Each SubArea In AreaBase.SubAreas
            For Each DisplayObject In SubArea.DisplayObjects
                Try

                    If ((TypeOf DisplayObject Is BaseField AndAlso DirectCast(DisplayObject, BaseField).EvaluateDuring = ReportStage) Or Not TypeOf DisplayObject Is BaseField) Then

                        Select Case DisplayObject.DisplayObjectType
                            Case ReportTypes.DisplayObjectTypeEnum.TextField
                                Dim TextField = DirectCast(DisplayObject, TextField)
                                ' Placeholders are replaced inside DataValue itself, so once
                                ' evaluated, the field keeps the substituted text.
                                If TextField.EmbeddedDataFields Then TextField.DataValue = GetEmbeddedValues(DisplayObject.Report, AreaBase.Parent, TextField.DataValue, drReportLine)
                            Case ReportTypes.DisplayObjectTypeEnum.DataField
                            Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                Dim LocalField As LocalField = DirectCast(DisplayObject, LocalField)
                                LocalField.DataValue = EvaluateField(DisplayObject, drReportLine, False)
                            Case ReportTypes.DisplayObjectTypeEnum.FormulaField
                                Dim FormulaField As FormulaField = DirectCast(DisplayObject, FormulaField)
                                FormulaField.DataValue = EvaluateField(DisplayObject, drReportLine, False)
                            Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                                Dim SummaryField As SummaryField = DirectCast(DisplayObject, SummaryField)
                                ' The chain runs field, sub-area, area, segment, so this is the
                                ' segment holding the field; FindSummaryFieldSegment then moves to
                                ' the band the summary names.
                                Dim BandToSummarise As SegmentBase = DirectCast(SummaryField.Parent.Parent.Parent, SegmentBase)
                                SummaryField.DataValue = GetBandSummary(FindSummaryFieldSegment(BandToSummarise, SummaryField), SummaryField)
                            Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                If ReportStage = ReportTypes.ReportStageEnum.GenerateReport Then
                                    Dim LinkFilter = DirectCast(DisplayObject, SubReport).InsightSubReport.LinkFilter

                                    ' Each {Field} in the link filter is replaced by that column's
                                    ' value from the parent row, quoted when needed. For "CustID =
                                    ' {ID}", IndexOf gives 9 and 12 and Mid(filter, 11, 2)
                                    ' extracts ID; with ID holding A12, the filter becomes "CustID
                                    ' = 'A12'".
                                    Dim FieldCommencementPosition As Int32 = LinkFilter.IndexOf("{")
                                    Dim FieldEndPosition As Int32
                                    Dim FieldName As String

                                    While Not FieldCommencementPosition < 0
                                        FieldEndPosition = LinkFilter.IndexOf("}")
                                        'To find parent data we must use the parent data row to extract the data and not the index or dataview which have been changed by the latest records being read in.

                                        FieldName = Mid(LinkFilter, FieldCommencementPosition + 2, FieldEndPosition - FieldCommencementPosition - 1)
                                        LinkFilter = Mid(LinkFilter, 1, FieldCommencementPosition) & GetLinkedDataColumnValue(FieldName, drReportLine) & Mid(LinkFilter, FieldEndPosition + 2)
                                        FieldCommencementPosition = LinkFilter.IndexOf("{")
                                    End While

                                    Dim tablename As String = DirectCast(DisplayObject, SubReport).InsightSubReport.DataMember
                                    ' With no DataMember, the sole table is used when there is
                                    ' only one, otherwise the second table.
                                    If tablename = "" Then
                                        If CType(DataSource, DataSet).Tables.Count = 1 Then
                                            tablename = CType(DataSource, DataSet).Tables(0).TableName
                                        Else
                                            tablename = CType(DataSource, DataSet).Tables(1).TableName
                                        End If
                                    End If

                                    If CType(DataSource, DataSet).Tables.Contains(tablename) Then
                                        ' DataTable.Select applies the substituted filter and the
                                        ' sub-report's sort order to the whole table.
                                        Dim drs() As DataRow = CType(DataSource, DataSet).Tables(tablename).Select(LinkFilter, DirectCast(DisplayObject, SubReport).InsightSubReport.GetSortOrder)
                                        'Insight Subreports save the sort order in the object as well as having tables etc.

                                        'We do not want to access the Actual document's objects 
                                        'SO WE CREATE A COPY OF THE DESIGN DOCUMENT IN ORDER TO ENSURE THAT ANY WORKING ON THE DOCUMENT IS A SEPARATE INSTANCE

                                        Dim NewSubReportClone As New InsightSubReport(Design, DirectCast(DisplayObject, SubReport).InsightSubReport)

                                        'Create the sub report document by testing it for records first
                                        If drs.Length > 0 Or DirectCast(DisplayObject, SubReport).InsightSubReport.DisplayIfNoData Then
                                            ' Rows are generated into the copy only when some rows
                                            ' matched or the sub-report is shown without data;
                                            ' otherwise the copy stays empty.
                                            DirectCast(DisplayObject, SubReport).InsightSubReport.Clone(NewSubReportClone)
                                            ProcessDataRecords(NewSubReportClone, DirectCast(DisplayObject, SubReport).InsightSubReport, drs)
                                        End If

                                        NewSubReportClone.Parent = AreaBase.Parent
                                        ' The display object now refers to the processed copy, and
                                        ' that copy is what the layout pass draws.
                                        DirectCast(DisplayObject, SubReport).InsightSubReport = NewSubReportClone    'The processed document is assigned here
                                    Else
                                        MessageBox.Show("Datamember specified for subreport cannot be found", "Sub Report")
                                    End If
                                End If
                            Case ReportTypes.DisplayObjectTypeEnum.Image

                        End Select

                    End If

                    cc += 1

                Catch ex As Exception
                    ' An error shows a message naming the object, and the loop moves on to the
                    ' next object.
                    MessageBox.Show("Error Evaluating " & DisplayObject.Name & " - " & ex.Message, "Evaluating Fields")
                End Try

            Next
        Next

    End Sub

    ''' <summary>
    ''' Measures an area before it is drawn. A hidden area is 0 high, and a fixed one uses its
    ''' visible height. A growing area takes the lowest bottom edge among its fields, images,
    ''' sub-reports and shapes ending in the same sub-area. Each object's own offset is used without
    ''' adding the heights of earlier sub-areas.
    ''' </summary>
    Private Function GetAreaActualHeight(Area As AreaBase) As Int32

        Dim ActualHeight As Int32 = 0
        If Area.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then

            If Area.HeightCanGrow Then

                'Loop through the subareas in the band

                For Each SubArea In Area.SubAreas
                    For Each DisplayObject In SubArea.DisplayObjects
                        Try
                            Select Case DisplayObject.DisplayObjectType
                                Case ReportTypes.DisplayObjectTypeEnum.DataField, ReportTypes.DisplayObjectTypeEnum.TextField, ReportTypes.DisplayObjectTypeEnum.SummaryField,
                         ReportTypes.DisplayObjectTypeEnum.LocalField, ReportTypes.DisplayObjectTypeEnum.SpecialField
                                    ResolveGreaterValue(ActualHeight, DisplayObject.VertOffset + GetActualFieldHeight(Area, DirectCast(DisplayObject, BaseField)))
                                Case ReportTypes.DisplayObjectTypeEnum.Shape
                                    Dim BasicShapeObject As BasicShape = DirectCast(DisplayObject, BasicShape)
                                    ' A shape that continues into a later sub-area counts only up
                                    ' to its top here.
                                    If SubArea.Name = BasicShapeObject.BottomSubArea Then
                                        ResolveGreaterValue(ActualHeight, CType(DisplayObject.VertOffset + DisplayObject.Height, Int16))
                                    Else
                                        ResolveGreaterValue(ActualHeight, CInt(DisplayObject.VertOffset))
                                    End If
                                Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                    ' A sub-report counts with the full height of its generated
                                    ' segment.
                                    ResolveGreaterValue(ActualHeight, GetSegmentActualHeight(DirectCast(DisplayObject, SubReport).InsightSubReport))
                                Case ReportTypes.DisplayObjectTypeEnum.Image
                                    ResolveGreaterValue(ActualHeight, CType(DisplayObject.VertOffset + DisplayObject.Height, Int16))
                            End Select
                        Catch ex As Exception

                        End Try

                    Next
                Next

            Else
                ActualHeight = Area.VisibleHeight(Area.Report.EvaluateClassInstance, Area.DataRow)
            End If

        End If

        Return ActualHeight

    End Function
    ''' <summary>
    ''' Returns the height a field will need. It starts from the design height and grows only for
    ''' unformatted String fields with HeightCanGrow and a value that is not DBNull, using the same
    ''' row arithmetic as CreateBaseFieldLabel. A hidden field counts as 0.
    ''' </summary>
    Private Function GetActualFieldHeight(Area As AreaBase, Field As BaseField) As Int32
        'We want to find out what the actual row height will be.
        Dim ActualHeight As Int32 = 0

        If Field.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
            ActualHeight = Field.Height

            If Not GetFieldEvaluatedData(Field, Area.DataRow) Is DBNull.Value Then
                If Field.Format = "" Then
                    If Field.DataType Is GetType(String) Then
                        If Field.HeightCanGrow Then
                            Dim Width As Int32 = Field.Width
                            If Field.WidthCanGrow Then
                                Width = Design.PageWidth - Design.RightMargin - Field.HorizOffset
                            End If

                            Dim NewHeight As Int32 = 0
                            Dim SubStrings = GetFieldEvaluatedData(Field, Area.DataRow).ToString.Split(Chr(13))
                            For Each SubString In SubStrings
                                Dim stxt As Size = ReportShared.GetTextSize(SubString, Field.FontFamilyName, Field.FontSize, Field.FontStyle, Field.FontWeight)
                                NewHeight += stxt.Height * ((stxt.Width - 1) \ Width + 1)
                            Next
                            If Field.Height > NewHeight Then NewHeight = Field.Height
                            ActualHeight = NewHeight
                        End If
                    End If
                End If
            End If

        End If

        Return ActualHeight

    End Function
    ''' <summary>
    ''' Adds up the header, every detail, the footer and, recursively, every child band; used for
    ''' keep-together and sub-report heights.
    ''' </summary>
    Private Function GetSegmentActualHeight(SegmentBase As SegmentBase) As Int32
        'Return the actual height of the band that we will be writing including the take account of any variable length text boxes etc

        Dim ActualHeight As Int32 = 0

        ActualHeight += GetAreaActualHeight(SegmentBase.Header)

        For Each Detail In SegmentBase.Details
            ActualHeight += GetAreaActualHeight(Detail)
        Next

        ActualHeight += GetAreaActualHeight(SegmentBase.Footer)

        For Each childBand In SegmentBase.ChildBands
            ActualHeight += GetSegmentActualHeight(childBand)
        Next

        Return ActualHeight
    End Function

    ''' <summary>
    ''' Follows only the first-child chain and returns True when any band on it forces a new page.
    ''' </summary>
    Private Function SegmentContainsNewPage(Band As Band) As Boolean

        If Band.NewPage Then Return True

        If Band.ChildBands.Count Then
            Return SegmentContainsNewPage(Band.ChildBands(0))
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Local, formula, summary and text fields return the value stored when they were evaluated.
    ''' Data and special fields are evaluated now against the row, and other object types give
    ''' Nothing.
    ''' </summary>
    Private Function GetFieldEvaluatedData(DisplayObject As DisplayObject, drReportLine As DataRow) As Object

        Dim ReturnData As Object = Nothing
        Select Case DisplayObject.DisplayObjectType
            Case ReportTypes.DisplayObjectTypeEnum.LocalField
                Dim LocalField As LocalField = DirectCast(DisplayObject, LocalField)
                ReturnData = LocalField.DataValue
            Case ReportTypes.DisplayObjectTypeEnum.FormulaField
                Dim FormulaField As FormulaField = DirectCast(DisplayObject, FormulaField)
                ReturnData = FormulaField.DataValue
            Case ReportTypes.DisplayObjectTypeEnum.DataField
                ReturnData = EvaluateField(DisplayObject, drReportLine, False)
            Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                Dim SummaryField As SummaryField = DirectCast(DisplayObject, SummaryField)
                ReturnData = SummaryField.DataValue
            Case ReportTypes.DisplayObjectTypeEnum.TextField
                Dim TextField As TextField = DirectCast(DisplayObject, TextField)
                ReturnData = TextField.DataValue
            Case ReportTypes.DisplayObjectTypeEnum.SpecialField
                ReturnData = EvaluateField(DisplayObject, drReportLine, False)
        End Select

        Return ReturnData
    End Function

    ''' <summary>
    ''' Formats one parent column for a DataTable filter. DateTime, Guid and String values are
    ''' wrapped in single quotes with inner quotes doubled, so it's becomes 'it''s'. Other types are
    ''' inserted as plain text, and a missing column gives an empty string.
    ''' </summary>
    Private Function GetLinkedDataColumnValue(FieldName As String, drReportLine As DataRow) As String
        Dim ReturnValue As String = ""

        If drReportLine.Table.Columns.Contains(FieldName) Then

            'Get the data type and if it is not a numeric then add the single quoes to the text
            Dim FieldType = drReportLine.Table.Columns(FieldName)
            If FieldType.DataType Is GetType(DateTime) Or FieldType.DataType Is GetType(Guid) Or FieldType.DataType Is GetType(String) Then
                ReturnValue = "'" & drReportLine.Item(FieldName).ToString.Replace("'", "''") & "'"
            Else
                ReturnValue = drReportLine.Item(FieldName).ToString
            End If
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Evaluates one field after loading the row into the evaluation object. Local fields read the
    ''' property named by LocalFieldName from the primary report's evaluation object. Formula fields
    ''' call a parameterless method on the field's report object, data fields read the row column,
    ''' and special fields give the current date. Any failure gives the text "Field cannot be
    ''' resolved".
    ''' </summary>
    Private Function EvaluateField(DisplayObject As DisplayObject, drReportLine As DataRow, FormatEvaluatedValue As Boolean) As Object
        'So that fields that only evaluate once per report can access the Generator class and the INsight Report class
        If Not drReportLine Is Nothing Then
            Dim rType As Type = DisplayObject.Report.EvaluateClassInstance.GetType
            Dim rm As MethodInfo = rType.GetMethod("LoadDataRow")
            rm.Invoke(DisplayObject.Report.EvaluateClassInstance, New Object() {drReportLine, DisplayObject.Parent.Parent.Parent})
        End If

        Dim ReturnValue As Object = Nothing
        Select Case DisplayObject.DisplayObjectType
            Case ReportTypes.DisplayObjectTypeEnum.LocalField

                Dim LocalField As LocalField = DirectCast(DisplayObject, LocalField)
                Try

                    Dim repType As Type = DisplayObject.Report.PrimaryReport.EvaluateClassInstance.GetType
                    Dim pInfo As PropertyInfo = repType.GetProperty(LocalField.LocalFieldName)
                    Dim pValue = pInfo.GetValue(DisplayObject.Report.PrimaryReport.EvaluateClassInstance, Nothing)

                    ReturnValue = pValue
                Catch ex As Exception
                    ReturnValue = "Field cannot be resolved"
                End Try

                ' With FormatEvaluatedValue set, string-like types are wrapped in single quotes
                ' for use in expressions; every call in this class passes False.
                If FormatEvaluatedValue Then
                    If Design.asReport.LocalFieldDefinitions(DisplayObject.Name).DataType Is GetType(DateTime) Or
                    Design.asReport.LocalFieldDefinitions(DisplayObject.Name).DataType Is GetType(Guid) Or
                    Design.asReport.LocalFieldDefinitions(DisplayObject.Name).DataType Is GetType(String) Then
                        ReturnValue = "'" & ReturnValue + "'"
                    End If
                End If

            Case ReportTypes.DisplayObjectTypeEnum.FormulaField
                Dim FormulaField As FormulaField = DirectCast(DisplayObject, FormulaField)
                Try
                    Dim repType As Type = DisplayObject.Report.EvaluateClassInstance.GetType
                    Dim fInfo As MethodInfo = repType.GetMethod(FormulaField.FormulaName)
                    Dim fValue As Object = fInfo.Invoke(DisplayObject.Report.EvaluateClassInstance, Nothing)
                    ReturnValue = fValue
                Catch ex As Exception
                    ReturnValue = "Field cannot be resolved"
                End Try
                If FormatEvaluatedValue Then
                    If Design.FormulaFieldDefinitions(DisplayObject.Name).DataType Is GetType(DateTime) Or
                    Design.FormulaFieldDefinitions(DisplayObject.Name).DataType Is GetType(Guid) Or
                    Design.FormulaFieldDefinitions(DisplayObject.Name).DataType Is GetType(String) Then
                        ReturnValue = "'" & ReturnValue + "'"
                    End If
                End If

            Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                Dim SummaryField As SummaryField = DirectCast(DisplayObject, SummaryField)
                ReturnValue = SummaryField.DataValue
            Case ReportTypes.DisplayObjectTypeEnum.DataField
                Dim DataField = DirectCast(DisplayObject, DataField)
                Select Case DataField.DataColumn.ToLower
                    ' These two special column names give the current date, or the current date
                    ' and time, instead of a row value.
                    Case Is = "__currentdate"
                        ReturnValue = Format(Now.Date, "Medium Date")
                    Case Is = "__currentdatetime"
                        ReturnValue = Format(Now, "dd-MMM-yy hh:mm")
                    Case Else
                        If Not drReportLine Is Nothing Then
                            Try
                                ReturnValue = drReportLine(DataField.DataColumn)

                                ' RTF stored in the column is turned into its plain text; if the
                                ' conversion fails, the raw value is kept.
                                If DataField.isRTF Then
                                    Try
                                        'Convert the RTF  to text
                                        ' ## we need to decide on the behaviour of the formatting a data field. Currently we get the attributes of the displayobject and not the data column.

                                        If Rtfconverter Is Nothing Then Rtfconverter = New System.Windows.Forms.RichTextBox
                                        Rtfconverter.Rtf = CType(ReturnValue, String)
                                        ReturnValue = Rtfconverter.Text
                                    Catch ex As Exception

                                    End Try
                                End If

                                If FormatEvaluatedValue Then
                                    If drReportLine.Table.Columns(DataField.DataColumn).DataType Is GetType(DateTime) Or
                                    drReportLine.Table.Columns(DataField.DataColumn).DataType Is GetType(Guid) Or
                                    drReportLine.Table.Columns(DataField.DataColumn).DataType Is GetType(String) Then
                                        ReturnValue = "'" & ReturnValue + "'"
                                    End If
                                End If
                            Catch ex As Exception
                                ReturnValue = "Field cannot be resolved"
                            End Try
                        Else
                            ' Without a row, the column name itself is returned.
                            ReturnValue = DataField.DataColumn
                        End If

                End Select

            Case ReportTypes.DisplayObjectTypeEnum.SpecialField
                Select Case DirectCast(DisplayObject, SpecialField).SpecialFieldType
                    Case ReportTypes.SpecialFieldTypeEnum.CurrentDate
                        ' With no Format, the date uses the Medium Date named format; otherwise
                        ' the format is applied to the current date and time.
                        If DirectCast(DisplayObject, SpecialField).Format = "" Then
                            ReturnValue = Format(Now.Date, "Medium Date")
                        Else
                            ReturnValue = Format(Now, DirectCast(DisplayObject, SpecialField).Format)
                        End If
                End Select
        End Select

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Replaces each {Name} placeholder in FieldData, left to right, until none is left. Text that
    ''' starts with {\rtf uses \{ and \} as markers instead, because plain braces are RTF syntax.
    ''' Each name is tried as a row column, then a local field, a formula field, one of the two
    ''' current-date names, and finally a summary field. An unknown name leaves a "Cannot be
    ''' resolved" message in the text. Without a row, the text is returned unchanged.
    ''' </summary>
    Private Function GetEmbeddedValues(FieldParentReport As InsightReportBase, Segment As SegmentBase, FieldData As String, drReportLine As DataRow) As String


        If Not drReportLine Is Nothing Then

            'Loop to exit when no embedded fields i.e. {x} exists. Converts the code to a standard
            While True 'Repeat if more than one embedded value.
                Dim CommencementPosition As Int32 = 0
                Dim EndPosition As Int32 = 0
                Dim EmbeddedFieldName As String = ""
                Dim PrefixFieldData As String = ""
                Dim SuffixFieldData As String = ""
                If Mid(FieldData, 1, 5) = "{\rtf" Then
                    CommencementPosition = FieldData.IndexOf("\{")
                    ' The loop ends when no opening marker remains or when the first closing
                    ' marker comes before it.
                    If CommencementPosition < 0 Then Exit While
                    EndPosition = FieldData.IndexOf("\}")
                    If EndPosition < CommencementPosition Then Exit While
                    ' Mid is 1-based and IndexOf 0-based. In \{ID\}, with the markers at 0 and 4,
                    ' the name starts at Mid position 3 and is 2 long, and the suffix starts at 7,
                    ' just after \}.
                    EmbeddedFieldName = Mid(FieldData, CommencementPosition + 3, EndPosition - CommencementPosition - 2)
                    PrefixFieldData = Mid(FieldData, 1, CommencementPosition)
                    SuffixFieldData = Mid(FieldData, EndPosition + 3)
                Else
                    CommencementPosition = FieldData.IndexOf("{")
                    If CommencementPosition < 0 Then Exit While
                    EndPosition = FieldData.IndexOf("}")
                    If EndPosition < CommencementPosition Then Exit While
                    ' The same arithmetic for plain braces: in {ID}, with braces at 0 and 3,
                    ' Mid(FieldData, 2, 2) gives ID and the suffix starts at 5.
                    EmbeddedFieldName = Mid(FieldData, CommencementPosition + 2, EndPosition - CommencementPosition - 1)    'The text within brackets
                    PrefixFieldData = Mid(FieldData, 1, CommencementPosition)
                    SuffixFieldData = Mid(FieldData, EndPosition + 2)
                End If

                Try
                    Dim ReplacementData As String = ""
                    If drReportLine.Table.Columns.Contains(EmbeddedFieldName) Then 'The field is data within the database
                        'We must make sure that any data that might return {rth will be returned as a string and will not be rendered
                        'Format Replacement Data
                        If Not IsDBNull(drReportLine.Item(EmbeddedFieldName)) Then ReplacementData = drReportLine.Item(EmbeddedFieldName)
                        If Not ReplacementData = "" Then
                            If drReportLine.Table.Columns(EmbeddedFieldName).DataType Is GetType(String) Then
                                ' RTF held in a string column is reduced to plain text, so it is
                                ' not embedded as markup.
                                If Mid(ReplacementData, 1, 5) = "{\rtf" Then
                                    'Change the rtf to text
                                    'Convert the RTF  to text
                                    ' ## we need to decide on the behaviour of the formatting a data field. Currently we get the attributes of the displayobject and not the data column.

                                    If Rtfconverter Is Nothing Then Rtfconverter = New System.Windows.Forms.RichTextBox
                                    Rtfconverter.Rtf = ReplacementData
                                    ReplacementData = Rtfconverter.Text
                                End If
                            End If
                        End If
                    Else
                        ' Local and formula definitions are looked up on the generated report,
                        ' while formula methods run on the evaluation object of FieldParentReport.
                        If Report.LocalFieldDefinitions.ContainsKey(EmbeddedFieldName) Then
                            'Get the data from the Local Field Property
                            Try
                                Dim repType As Type = Report.PrimaryReport.EvaluateClassInstance.GetType
                                If Not drReportLine Is Nothing Then
                                    Dim rm As MethodInfo = repType.GetMethod("LoadDataRow")
                                    ' The row is loaded together with the segment before the
                                    ' property is read, so the local field's value reflects this
                                    ' row.
                                    rm.Invoke(Report.PrimaryReport.EvaluateClassInstance, New Object() {drReportLine, Segment})
                                End If

                                Dim pInfo As PropertyInfo = repType.GetProperty(EmbeddedFieldName)
                                Dim pValue = pInfo.GetValue(Report.PrimaryReport.EvaluateClassInstance, Nothing)

                                ReplacementData = pValue
                            Catch ex As Exception
                                ReplacementData = "Field cannot be resolved"
                            End Try

                        ElseIf Report.FormulaFieldDefinitions.ContainsKey(EmbeddedFieldName) Then
                            'Must load the formula field value
                            Try
                                Dim rType As Type = FieldParentReport.EvaluateClassInstance.GetType
                                Dim fInfo As MethodInfo
                                If Not drReportLine Is Nothing Then
                                    fInfo = rType.GetMethod("LoadDataRow")
                                    fInfo.Invoke(FieldParentReport.EvaluateClassInstance, New Object() {drReportLine, Segment})
                                End If
                                fInfo = rType.GetMethod(EmbeddedFieldName)

                                ReplacementData = fInfo.Invoke(FieldParentReport.EvaluateClassInstance, Nothing)
                            Catch ex As Exception
                                ReplacementData = "Field cannot be resolved"
                            End Try
                        Else
                            Select Case EmbeddedFieldName.ToLower
                                Case Is = "__currentdate"
                                    ReplacementData = Format(Now.Date, "dd-MMM-yy")
                                Case Is = "__currentdatetime"
                                    ReplacementData = Format(Now, "dd-MMM-yy hh:mm")
                                Case Else
                                    'Get the report object DisplayShape
                                    Dim DisplayObject = ReportShared.FindDisplayObject(Design, EmbeddedFieldName)
                                    If Not DisplayObject Is Nothing AndAlso TypeOf DisplayObject Is SummaryField Then
                                        Dim SummaryField = DirectCast(DisplayObject, SummaryField)
                                        'We can only summarise the bands in the report or detail within current or parent bands.
                                        'We could potentially allow the summary of shapes if shapes were given a name. Like the Insight5 library
                                        'This code should take a column name and a a band name. It should cycle up the band list until the band is found
                                        'i.e. look at the current band and then the parent band etc.

                                        ReplacementData = FormatData(SummaryField, GetBandSummary(FindSummaryFieldSegment(Segment, SummaryField), SummaryField))

                                    Else
                                        ReplacementData = EmbeddedFieldName & " - Cannot be resolved "
                                    End If
                            End Select
                        End If

                    End If

                    ' An empty value also removes the spaces after it and, when a carriage return
                    ' follows, the next two characters. "Attn: {Title}" followed by CR LF and
                    ' "Street" becomes "Attn: Street" when Title is empty.
                    If ReplacementData = "" Then
                        SuffixFieldData = LTrim(SuffixFieldData)
                        If SuffixFieldData.Length > 0 AndAlso Asc(SuffixFieldData) = 13 Then
                            FieldData = PrefixFieldData & Mid(SuffixFieldData, 3)
                        Else
                            FieldData = PrefixFieldData & SuffixFieldData
                        End If
                    Else
                        FieldData = PrefixFieldData & ReplacementData & SuffixFieldData
                    End If
                Catch ex As Exception
                    ' Any failure shows a message and stops the loop, returning the text as far as
                    ' it was replaced.
                    CoreFunctions.ShowErrorMessage(ex.Message, "Get Embedded Values")
                    Exit While
                End Try

            End While
        End If
        Return FieldData

    End Function

    ''' <summary>
    ''' Public entry that finds a summary field by name in the segment's report, works out which
    ''' band it summarises relative to the segment, and returns that band's summary.
    ''' </summary>
    Public Function SummaryFieldCallBack(Segment As SegmentBase, SummaryFieldName As String) As Double
        Dim SummaryField = DirectCast(ReportShared.FindDisplayObject(Segment.Report, SummaryFieldName), SummaryField)
        'Get the band of the summary field which will depend on whether this is a band name or an actual object name
        Return GetBandSummary(FindSummaryFieldSegment(Segment, SummaryField), SummaryField)
    End Function
    ''' <summary>
    ''' Resolves the band a summary refers to, in this order: the segment itself by name, the whole
    ''' report for __Report, the first band of that name down the first-child chain, then up the
    ''' parent chain.
    ''' </summary>
    Private Function FindSummaryFieldSegment(Segment As SegmentBase, SummaryField As SummaryField) As SegmentBase
        If Segment.Name = SummaryField.BandName Then
            Return Segment
        ElseIf SummaryField.BandName = "__Report" Then
            Return Segment.Report
        Else
            Dim CurrentArea As SegmentBase = Segment
            While CurrentArea.ChildBands.Count > 0
                CurrentArea = CurrentArea.ChildBands(0)
                If CurrentArea.Name = SummaryField.BandName Then
                    Return CurrentArea
                End If
            End While

            CurrentArea = Segment
            While Not CurrentArea.Parent Is Nothing
                CurrentArea = CurrentArea.Parent
                If CurrentArea.Name = SummaryField.BandName Then
                    Return CurrentArea
                End If
            End While
        End If
        'If we can not find the bnd then default to the currentband. i.e. this can cause an error so we are
        'covering ourselves incase the user has deleted a bnd and forgets to delete the summary fields
        Return Segment
    End Function


    ''' <summary>
    ''' Computes one summary over a segment. If the summarised field sits in the segment's header or
    ''' footer, that single value is returned at once, or 1 for Count. Otherwise child bands are
    ''' summarised recursively and combined, or, for a leaf, every detail sub-area is scanned. A
    ''' leaf with details of 10, 20 and 30 gives Sum 60, Count 3, Ave 20, Max 30 and Min 10.
    ''' </summary>
    Private Function GetBandSummary(Segment As SegmentBase, SummaryField As SummaryField) As Double


        Dim SummarySoFar As Double = 0
        For Each SubArea In Segment.Header.SubAreas
            For Each DisplayObject In SubArea.DisplayObjects
                If DisplayObject.Name = SummaryField.DetailFieldName Then
                    Select Case SummaryField.FieldSummaryType
                        Case ReportTypes.FieldSummaryTypeEnum.Count
                            SummarySoFar += 1
                        Case ReportTypes.FieldSummaryTypeEnum.Sum, ReportTypes.FieldSummaryTypeEnum.Ave, ReportTypes.FieldSummaryTypeEnum.Min, ReportTypes.FieldSummaryTypeEnum.Max
                            Select Case DisplayObject.DisplayObjectType
                                Case ReportTypes.DisplayObjectTypeEnum.DataField
                                    ' Data and local fields count only when numeric; summary and
                                    ' formula values are converted with CDbl directly.
                                    If IsNumeric(EvaluateField(DisplayObject, Segment.Header.DataRow, False)) Then SummarySoFar += CDbl(EvaluateField(DisplayObject, Segment.Header.DataRow, False))
                                Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                    If IsNumeric(EvaluateField(DisplayObject, Segment.Header.DataRow, False)) Then SummarySoFar += CDbl(EvaluateField(DisplayObject, Segment.Header.DataRow, False))
                                Case ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                    SummarySoFar += CDbl(EvaluateField(DisplayObject, Segment.Header.DataRow, False))
                                Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                Case ReportTypes.DisplayObjectTypeEnum.Image
                                    'We can put an if here to make sure that we are only summing compatible data
                                    'Perhaps add a custom summary calculation to the field. e.g at the moment if fails for Date fields which could possibly be counted
                                    'e.g. the detail items tend to be are in the band. They must be named with underscores not spaces. this allows a simple sql field to
                                    'Be used for the getting the data. If there are spaces the day may have to be parsed and the correct amount tacked on with the prefix
                            End Select
                    End Select
                    Return SummarySoFar
                End If
            Next
        Next

        For Each SubArea In Segment.Footer.SubAreas
            For Each DisplayObject In SubArea.DisplayObjects
                If DisplayObject.Name = SummaryField.DetailFieldName Then
                    Select Case SummaryField.FieldSummaryType
                        Case ReportTypes.FieldSummaryTypeEnum.Count
                            SummarySoFar += 1
                        Case ReportTypes.FieldSummaryTypeEnum.Sum, ReportTypes.FieldSummaryTypeEnum.Ave, ReportTypes.FieldSummaryTypeEnum.Min, ReportTypes.FieldSummaryTypeEnum.Max
                            Select Case DisplayObject.DisplayObjectType
                                Case ReportTypes.DisplayObjectTypeEnum.DataField
                                    If IsNumeric(EvaluateField(DisplayObject, Segment.Footer.DataRow, False)) Then SummarySoFar += CDbl(EvaluateField(DisplayObject, Segment.Footer.DataRow, False))
                                Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                    If IsNumeric(EvaluateField(DisplayObject, Segment.Footer.DataRow, False)) Then SummarySoFar += CDbl(EvaluateField(DisplayObject, Segment.Footer.DataRow, False))
                                Case ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                    SummarySoFar += CDbl(EvaluateField(DisplayObject, Segment.Footer.DataRow, False))
                                Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                Case ReportTypes.DisplayObjectTypeEnum.Image
                                    'We can put an if here to make sure that we are only summing compatible data
                                    'Perhaps add a custom summary calculation to the field. e.g at the moment if fails for Date fields which could possibly be counted
                                    'e.g. the detail items tend to be are in the band. They must be named with underscores not spaces. this allows a simple sql field to
                                    'Be used for the getting the data. If there are spaces the day may have to be parsed and the correct amount tacked on with the prefix
                            End Select
                    End Select
                    Return SummarySoFar
                End If
            Next
        Next


        'Recurse the child bands if they exist. Else we totall the lines at this level
        Dim MaximumSoFar As Double = 0
        Dim MaximumSoFarSet As Boolean = False
        Dim MinimumSoFar As Double = 0
        Dim MinimumsoFarSet As Boolean = False
        Dim AverageSum As Double = 0
        Dim AverageCount As Double = 0
        Dim AverageSumSet As Boolean = False
        Dim AverageCountSet As Boolean = False

        ' Across child bands, Count and Sum add up and Max and Min compare the children's results.
        ' Ave is the average of the children's averages, so groups averaging 20 and 40 give 30
        ' whatever their row counts.
        If Segment.ChildBands.Count Then
            For Each childBand In Segment.ChildBands
                Try
                    Select Case SummaryField.FieldSummaryType
                        Case ReportTypes.FieldSummaryTypeEnum.Count
                            SummarySoFar += GetBandSummary(childBand, SummaryField)
                        Case ReportTypes.FieldSummaryTypeEnum.Sum
                            SummarySoFar += GetBandSummary(childBand, SummaryField)
                        Case ReportTypes.FieldSummaryTypeEnum.Ave
                            AverageCount += 1
                            AverageSum += GetBandSummary(childBand, SummaryField)
                        Case ReportTypes.FieldSummaryTypeEnum.Max
                            Dim newMax = (GetBandSummary(childBand, SummaryField))
                            If Not MaximumSoFarSet Or newMax > MaximumSoFar Then
                                MaximumSoFar = newMax
                                MaximumSoFarSet = True
                            End If
                        Case ReportTypes.FieldSummaryTypeEnum.Min
                            Dim newMin = (GetBandSummary(childBand, SummaryField))
                            If Not MinimumsoFarSet Or newMin < MinimumSoFar Then
                                MinimumSoFar = newMin
                                MinimumsoFarSet = True
                            End If
                    End Select
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Next
        Else
            ' AverageCount grows once per detail sub-area scanned, whether or not that sub-area
            ' holds the field.
            For Each Detail In Segment.Details
                For Each SubArea In Detail.SubAreas
                    'We have a sub area within the original deatils
                    AverageCount += 1

                    For Each DisplayObject In SubArea.DisplayObjects
                        If DisplayObject.Name = SummaryField.DetailFieldName Then
                            Select Case SummaryField.FieldSummaryType
                                Case ReportTypes.FieldSummaryTypeEnum.Count
                                    SummarySoFar += 1
                                Case ReportTypes.FieldSummaryTypeEnum.Sum
                                    Select Case DisplayObject.DisplayObjectType
                                        Case ReportTypes.DisplayObjectTypeEnum.DataField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then SummarySoFar += CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then SummarySoFar += CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                            SummarySoFar += CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                        Case ReportTypes.DisplayObjectTypeEnum.Image
                                            'We can put an if here to make sure that we are only summing compatible data
                                            'Perhaps add a custom summary calculation to the field. e.g at the moment if fails for Date fields which could possibly be counted
                                            'e.g. the detail items tend to be are in the band. They must be named with underscores not spaces. this allows a simple sql field to
                                            'Be used for the getting the data. If there are spaces the day may have to be parsed and the correct amount tacked on with the prefix
                                    End Select
                                Case ReportTypes.FieldSummaryTypeEnum.Ave
                                    Select Case DisplayObject.DisplayObjectType
                                        Case ReportTypes.DisplayObjectTypeEnum.DataField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then AverageSum += CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then AverageSum += CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                            AverageSum += CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                        Case ReportTypes.DisplayObjectTypeEnum.Image
                                            'We can put an if here to make sure that we are only summing compatible data
                                            'Perhaps add a custom summary calculation to the field. e.g at the moment if fails for Date fields which could possibly be counted
                                            'e.g. the detail items tend to be are in the band. They must be named with underscores not spaces. this allows a simple sql field to
                                            'Be used for the getting the data. If there are spaces the day may have to be parsed and the correct amount tacked on with the prefix
                                    End Select
                                Case ReportTypes.FieldSummaryTypeEnum.Max
                                    ' A non-numeric data or local value leaves CurrentValue at 0,
                                    ' and that 0 then takes part in the comparison.
                                    Dim CurrentValue As Double = 0
                                    Select Case DisplayObject.DisplayObjectType
                                        Case ReportTypes.DisplayObjectTypeEnum.DataField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then CurrentValue = CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then CurrentValue = CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                            CurrentValue = CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                        Case ReportTypes.DisplayObjectTypeEnum.Image
                                            'We can put an if here to make sure that we are only summing compatible data
                                            'Perhaps add a custom summary calculation to the field. e.g at the moment if fails for Date fields which could possibly be counted
                                            'e.g. the detail items tend to be are in the band. They must be named with underscores not spaces. this allows a simple sql field to
                                            'Be used for the getting the data. If there are spaces the day may have to be parsed and the correct amount tacked on with the prefix
                                    End Select

                                    If Not MaximumSoFarSet Or CurrentValue > MaximumSoFar Then
                                        MaximumSoFar = CurrentValue
                                        MaximumSoFarSet = True
                                    End If

                                Case ReportTypes.FieldSummaryTypeEnum.Min
                                    Dim CurrentValue As Double = 0
                                    Select Case DisplayObject.DisplayObjectType
                                        Case ReportTypes.DisplayObjectTypeEnum.DataField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then CurrentValue = CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.LocalField
                                            If IsNumeric(EvaluateField(DisplayObject, Detail.DataRow, False)) Then CurrentValue = CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.FormulaField
                                            CurrentValue = CDbl(EvaluateField(DisplayObject, Detail.DataRow, False))
                                        Case ReportTypes.DisplayObjectTypeEnum.SubReport
                                        Case ReportTypes.DisplayObjectTypeEnum.Image
                                            'We can put an if here to make sure that we are only summing compatible data
                                            'Perhaps add a custom summary calculation to the field. e.g at the moment if fails for Date fields which could possibly be counted
                                            'e.g. the detail items tend to be are in the band. They must be named with underscores not spaces. this allows a simple sql field to
                                            'Be used for the getting the data. If there are spaces the day may have to be parsed and the correct amount tacked on with the prefix
                                    End Select

                                    If Not MinimumsoFarSet Or CurrentValue < MinimumSoFar Then
                                        MinimumSoFar = CurrentValue
                                        MinimumsoFarSet = True
                                    End If
                            End Select
                            ' Only the first object with the field's name in a sub-area is
                            ' counted.
                            Exit For
                        End If
                    Next
                Next
            Next
        End If

        Select Case SummaryField.FieldSummaryType
            Case ReportTypes.FieldSummaryTypeEnum.Ave
                ' With nothing counted, this is 0 / 0 in Double arithmetic, which gives NaN rather
                ' than an error.
                SummarySoFar = AverageSum / AverageCount
            Case ReportTypes.FieldSummaryTypeEnum.Max
                SummarySoFar = MaximumSoFar
            Case ReportTypes.FieldSummaryTypeEnum.Min
                SummarySoFar = MinimumSoFar
        End Select

        Return SummarySoFar
    End Function
    ''' <summary>
    ''' Raises CurrentValue to NewValue when NewValue is larger; callers use it as a running
    ''' maximum.
    ''' </summary>
    Private Sub ResolveGreaterValue(ByRef CurrentValue As Int32, NewValue As Int32)
        If NewValue > CurrentValue Then CurrentValue = NewValue
    End Sub

    ''' <summary>
    ''' Turns a field value into display text according to the field's Format. Named formats,
    ''' matched case-insensitively, cover hours and minutes and three Boolean styles. Otherwise,
    ''' dates use the format as a date pattern, a trailing % scales the value by 100, and other
    ''' values go through Format. Any exception falls back to the value's own text, or to ERROR when
    ''' even that fails.
    ''' </summary>
    Private Function FormatData(Field As BaseField, FieldData As Object) As String
        Try
            Select Case Field.Format.ToLower
                Case Is = "hoursminutes"
                    'FieldData is assumed to be in seconds.
                    Dim value As Double = 0
                    If Not IsDBNull(FieldData) Then value = CDbl(FieldData)
                    ' The \ operator gives an integer result, so 135 becomes 2 with a remainder of
                    ' 15, shown as 02:15.
                    Dim hours As Int32 = value \ 60
                    value = value - (hours * 60)
                    Return Format(hours, "0#") & ":" & Format(value, "0#")
                Case Is = "yesno"
                    ' DBNull gives a blank; anything else goes through CBool, so any non-zero
                    ' number reads as Yes.
                    If IsDBNull(FieldData) Then
                        Return ""
                    Else
                        If CBool(FieldData) Then
                            Return "Yes"
                        Else
                            Return "No"
                        End If
                    End If
                Case Is = "onoff"
                    If IsDBNull(FieldData) Then
                        Return ""
                    Else
                        If CBool(FieldData) Then
                            Return "On"
                        Else
                            Return "Off"
                        End If
                    End If
                Case Is = "truefalse"
                    If IsDBNull(FieldData) Then
                        Return ""
                    Else
                        If CBool(FieldData) Then
                            Return "True"
                        Else
                            Return "False"
                        End If
                    End If
                Case Else
                    If Field.DataType Is GetType(DateTime) Then
                        If FieldData Is Nothing OrElse FieldData Is DBNull.Value Then
                            Return ""
                        Else
                            Return Format(CDate(FieldData), Field.Format)
                        End If
                    Else
                        ' A format ending in % multiplies by 100 and applies the rest of the
                        ' format, so 0.256 with 0.0% gives 25.6%. A value that cannot be converted
                        ' gives "Invalid % Value".
                        If Mid(Field.Format, Field.Format.Length, 1) = "%" Then
                            Dim pc As Double
                            Try
                                pc = CDbl(FieldData) * 100
                                Return Format(pc, Mid(Field.Format, 1, Field.Format.Length - 1)) & "%"
                            Catch ex As Exception
                                Return "Invalid % Value"
                            End Try

                        Else
                            ' A DBNull value shows as a formatted zero for Decimal fields and as a
                            ' blank for other types.
                            If DBNull.Value.Equals(FieldData) Then
                                'Not sure what we should really do. This can happen if no values
                                If (Field.DataType Is GetType(Decimal)) Then
                                    Return Format(0, Field.Format)
                                Else
                                    Return ""
                                End If
                            Else
                                Return Format(FieldData, Field.Format)
                            End If
                        End If
                    End If
            End Select
        Catch ex As Exception
            Try
                Return FieldData.ToString
            Catch pex As Exception
                Return "ERROR"
            End Try
        End Try
    End Function


    ''' <summary>
    ''' Tracks one shape that spans several sub-areas while the page is laid out: the design shape,
    ''' the render object to stretch, and where the shape started. NewPage replaces the render
    ''' object and resets VerticalOffset when the shape continues on a new page.
    ''' </summary>
    Public Class ShapeDrawing
        Public DisplayShape As BasicShape
        ''' <summary>
        ''' The start position in the content area, without the top margin; it is set to the page
        ''' header height when the shape is redrawn on a new page.
        ''' </summary>
        Public VerticalOffset As Int32
        ''' <summary>
        ''' The column plus the shape's HorizOffset, without the left margin, used to place the
        ''' shape when it is redrawn.
        ''' </summary>
        Public HorizontalOffset As Int32
        ''' <summary>
        ''' The render object currently on the page, replaced whenever the shape continues onto a
        ''' new page.
        ''' </summary>
        Public InsightRenderObject As InsightRenderObject

        Public Sub New(DisplayShape As BasicShape, InsightRenderObject As InsightRenderObject, VerticalOffset As Int32, HorizontalOffset As Int32)
            Me.DisplayShape = DisplayShape
            Me.VerticalOffset = VerticalOffset
            Me.HorizontalOffset = HorizontalOffset
            Me.InsightRenderObject = InsightRenderObject
        End Sub
    End Class

End Class
