' Holds the design of a top-level report: settings for sectioning, publishing, template and data
' source, page dimensions derived from the named page size and orientation, and a chain of bands
' that can be searched or spliced. Three constructors build a design from a parent view model, by
' copying another report, or from a template's areas, and each runs this class's own SetDefaults.
' Bands form a single chain through the first entry of each ChildBands list, and every band lookup
' and removal here walks only that chain, comparing names without regard to case. Usable height
' and width subtract the margins from the page size, with designer mode growing the height to fit
' the content.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class InsightReport
    Inherits InsightReportShared
    ''' <summary>
    ''' Created on the first read of LocalFieldDefinitions and Nothing until then, so code in this
    ''' class should go through that property rather than this field.
    ''' </summary>
    Private m_LocalFieldDefinitions As Dictionary(Of String, LocalFieldDefinition)
    ''' <summary>
    ''' The Category, Browsable, ReadOnly and Description attributes here and on the properties
    ''' below control how a property grid groups, shows, locks and describes each setting;
    ''' Browsable(False) hides a property from the grid entirely.
    ''' </summary>
    <System.ComponentModel.Category("Section")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Create a new section for each data record")> _
    Public Property SectionPerRecord() As Boolean
        Get
            Return m_SectionPerRecord
        End Get
        Set(ByVal value As Boolean)
            m_SectionPerRecord = value
        End Set
    End Property
    Private m_SectionPerRecord As Boolean
    <System.ComponentModel.Category("Section")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Create a new section when the value of this column changes")> _
    Public Property SectionBandColumn() As String
        Get
            Return m_SectionBandColumn
        End Get
        Set(ByVal value As String)
            m_SectionBandColumn = value
        End Set
    End Property
    Private m_SectionBandColumn As String
    <System.ComponentModel.Category("Section")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Display the data in this column or columns in the section navigation pane")> _
    Public Property SectionBandDescriptionColumn() As String
        Get
            Return m_SectionBandDescriptionColumn
        End Get
        Set(ByVal value As String)
            m_SectionBandDescriptionColumn = value
        End Set
    End Property
    Private m_SectionBandDescriptionColumn As String
    <System.ComponentModel.Browsable(False)> _
    Public Property SectionBandLevel() As Integer
        Get
            Return m_SectionBandLevel
        End Get
        Set(ByVal value As Integer)
            m_SectionBandLevel = value
        End Set
    End Property
    Private m_SectionBandLevel As Integer
    <System.ComponentModel.Category("Publish")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The column name of the column containing the ContactID of the contact receiving the published section")> _
    Public Property PublishContactIDColumn() As String
        Get
            Return m_PublishContactIDColumn
        End Get
        Set(ByVal value As String)
            m_PublishContactIDColumn = value
        End Set
    End Property
    Private m_PublishContactIDColumn As String
    <System.ComponentModel.Category("Publish")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The column name of the column containing the User Email Address of the object receiving the published section")> _
    Public Property PublishEmailColumn() As String
        Get
            Return m_PublishEmailColumn
        End Get
        Set(ByVal value As String)
            m_PublishEmailColumn = value
        End Set
    End Property
    Private m_PublishEmailColumn As String
    <System.ComponentModel.Category("Publish")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The Key that identifies the Report when publishing")> _
    Public Property PublishDocumentKey() As String
        Get
            Return m_PublishDocumentKey
        End Get
        Set(ByVal value As String)
            m_PublishDocumentKey = value
        End Set
    End Property
    Private m_PublishDocumentKey As String
    <System.ComponentModel.Category("Publish")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The column name of the column containing the User SMS of the object receiving the published section")> _
    Public Property PublishSMSColumn() As String
        Get
            Return m_PublishSMSColumn
        End Get
        Set(ByVal value As String)
            m_PublishSMSColumn = value
        End Set
    End Property
    Private m_PublishSMSColumn As String
    <System.ComponentModel.Category("Publish")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The Contact Type that receives this report")> _
    Public Property PublishDocumentContactType() As String
        Get
            Return m_PublishDocumentContactType
        End Get
        Set(ByVal value As String)
            m_PublishDocumentContactType = value
        End Set
    End Property
    Private m_PublishDocumentContactType As String
    <System.ComponentModel.Browsable(False)> _
    Public Property ReportSource() As String
        Get
            Return m_ReportSource
        End Get
        Set(ByVal value As String)
            m_ReportSource = value
        End Set
    End Property
    Private m_ReportSource As String
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The name of a template to apply to this report")> _
    Public Property Template() As String
        Get
            Return m_Template
        End Get
        Set(ByVal value As String)
            m_Template = value
        End Set
    End Property
    Private m_Template As String
    <System.ComponentModel.Browsable(False)> _
    Public Property TemplateDesign() As InsightReportTemplate
        Get
            Return m_TemplateDesign
        End Get
        Set(ByVal value As InsightReportTemplate)
            m_TemplateDesign = value
        End Set
    End Property
    Private m_TemplateDesign As InsightReportTemplate
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The SQL Command String")> _
    Public Property SQL() As String
        Get
            Return m_SQL
        End Get
        Set(ByVal value As String)
            m_SQL = value
        End Set
    End Property
    Private m_SQL As String = ""
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The Data Connection")> _
    Public Property Connection() As DataConnection
        Get
            Return m_Connection
        End Get
        Set(ByVal value As DataConnection)
            m_Connection = value
        End Set
    End Property
    Private m_Connection As DataConnection
    <System.ComponentModel.Browsable(False)> _
    Public Property Source() As String
        Get
            Return m_Source
        End Get
        Set(ByVal value As String)
            m_Source = value
        End Set
    End Property
    Private m_Source As String
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property LocalFieldDefinitions() As Dictionary(Of String, LocalFieldDefinition)
        Get
            If m_LocalFieldDefinitions Is Nothing Then m_LocalFieldDefinitions = New Dictionary(Of String, LocalFieldDefinition)
            Return m_LocalFieldDefinitions
        End Get
    End Property
    ''' <summary>
    ''' Marked read-only for the property grid because the width is always derived; the setter
    ''' discards whatever is assigned, so setting PageWidth has no effect.
    ''' </summary>
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.Description("The width of the report page including any margins")> _
    Public Overrides Property PageWidth() As Short
        Get
            ' Landscape takes the width from the width values and every other orientation takes it
            ' from the height values: a size defined as width 800 and height 600 gives 800 in
            ' Landscape and 600 otherwise. PageSize_Custom reads CustomPageWidth or
            ' CustomPageHeight instead of the size table.
            Try
                If PageOrientation = TortenixCoreEnums.PageOrientationEnum.Landscape Then
                    If PageSizeName = "PageSize_Custom" Then
                        Return CustomPageWidth
                    Else
                        Return PageSizes.PageSizeDefinitions(PageSizeName).PageWidth
                    End If
                Else
                    If PageSizeName = "PageSize_Custom" Then
                        Return CustomPageHeight
                    Else
                        Return PageSizes.PageSizeDefinitions(PageSizeName).PageHeight
                    End If
                End If
            Catch ex As Exception
                ' Any failure in the lookup, such as a PageSizeName absent from the size table,
                ' becomes a plain Exception naming the size, and the original exception is not
                ' kept as the inner exception.
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try

        End Get
        Set(ByVal value As Short)
            'ensure can write to property
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
     <System.ComponentModel.Browsable(True)> _
     <System.ComponentModel.ReadOnly(True)> _
     <System.ComponentModel.Description("The height of the report page including any margins")> _
    Public Overrides Property PageHeight() As Short
        Get
            Try
                ' Mirror of PageWidth: Landscape reads the height values and other orientations
                ' read the width values, so the size with width 800 and height 600 gives a height
                ' of 600 in Landscape and 800 otherwise.
                If PageOrientation = TortenixCoreEnums.PageOrientationEnum.Landscape Then
                    If PageSizeName = "PageSize_Custom" Then
                        Return CustomPageHeight
                    Else
                        Return PageSizes.PageSizeDefinitions(PageSizeName).PageHeight
                    End If
                Else
                    If PageSizeName = "PageSize_Custom" Then
                        Return CustomPageWidth
                    Else
                        Return PageSizes.PageSizeDefinitions(PageSizeName).PageWidth
                    End If
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try

        End Get
        Set(ByVal value As Short)
            'ensure can write to property
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Include the report name on the page at bottom left corner")> _
    Public Property IncludeReportName() As Boolean
        Get
            Return m_IncludeReportName
        End Get
        Set(ByVal value As Boolean)
            m_IncludeReportName = value
        End Set
    End Property
    Private m_IncludeReportName As Boolean

    ''' <summary>
    ''' The parent view model is assigned before defaults are applied; the base class is built
    ''' through its parameterless constructor, since no other is called.
    ''' </summary>
    Public Sub New(ByVal ParentInsightDocumentReportViewModel As InsightDocumentReportViewModel)
        Me.ParentInsightDocumentReportViewModel = ParentInsightDocumentReportViewModel
        SetDefaults()
    End Sub
    ''' <summary>
    ''' This copies a report design. The base copy runs first, then this class's defaults, then the
    ''' listed properties. PublishDocumentContactType, Source, SectionBandLevel and TemplateDesign
    ''' are not copied, so they keep their unset values.
    ''' </summary>
    Public Sub New(ByVal ReportDesign As InsightReport)
        MyBase.New(ReportDesign)
        ' Puts this class's own publish, data and report-name fields into their default state
        ' before the source values below overwrite them.
        SetDefaults()
        Template = ReportDesign.Template
        PublishContactIDColumn = ReportDesign.PublishContactIDColumn
        PublishEmailColumn = ReportDesign.PublishEmailColumn
        PublishSMSColumn = ReportDesign.PublishSMSColumn
        SectionBandColumn = ReportDesign.SectionBandColumn
        SectionBandDescriptionColumn = ReportDesign.SectionBandDescriptionColumn
        ReportSource = ReportDesign.ReportSource
        EvaluateClassInstance = ReportDesign.EvaluateClassInstance
        PublishDocumentKey = ReportDesign.PublishDocumentKey
        SectionPerRecord = ReportDesign.SectionPerRecord
        SQL = ReportDesign.SQL
        Connection = ReportDesign.Connection
        IncludeReportName = ReportDesign.IncludeReportName
        ' And does not short-circuit, so both sides are evaluated; isReport is always True for
        ' this type, so the test depends only on the source having a template design, whose page
        ' header and footer sub-areas are appended to this report's.
        If Me.isReport = True And ReportDesign.TemplateDesign IsNot Nothing Then
            For Each SA In ReportDesign.TemplateDesign.PageHeader.SubAreas
                Me.PageHeader.SubAreas.Add(SA)
            Next
            For Each SA In ReportDesign.TemplateDesign.PageFooter.SubAreas
                Me.PageFooter.SubAreas.Add(SA)
            Next
        End If

        ' Dictionary.Add throws on a key that is already present, so these two loops depend on
        ' both target dictionaries holding none of the source's keys at this point.
        For Each F As String In ReportDesign.LocalFieldDefinitions.Keys
            LocalFieldDefinitions.Add(F, ReportDesign.LocalFieldDefinitions(F))
        Next F
        For Each F As String In ReportDesign.FormulaFieldDefinitions.Keys
            FormulaFieldDefinitions.Add(F, ReportDesign.FormulaFieldDefinitions(F))
        Next F


    End Sub
    ''' <summary>
    ''' Builds a report from a template: after defaults, Clone is called on each of the template's
    ''' page header, page footer, header and footer with this report's matching area as the
    ''' argument.
    ''' </summary>
    Public Sub New(ByVal ReportDesign As InsightReportTemplate)
        MyBase.New
        SetDefaults()
        ReportDesign.PageHeader.Clone(PageHeader)
        ReportDesign.PageFooter.Clone(PageFooter)
        ReportDesign.Header.Clone(Header)
        ReportDesign.Footer.Clone(Footer)
    End Sub
    ''' <summary>
    ''' Returns the first band in the chain whose name matches BandName ignoring case, or Nothing.
    ''' Only the first band at each level is examined: for a chain A to B to C, asking for "c" tests
    ''' A here, then B and C through FindBand, and returns C.
    ''' </summary>
    Public Function Report_FindBand(ByVal BandName As String) As Band
        If ChildBands.Count = 0 Then Return Nothing
        If ChildBands.Item(0).Name.ToUpper = BandName.ToUpper Then
            Return ChildBands.Item(0)
        End If
        Return FindBand(ChildBands.Item(0), BandName)
    End Function
    ''' <summary>
    ''' Removes the named band by splicing its first child, if any, into its place. Unlike
    ''' RemoveBand, removing the top band when it has no child leaves the report with no bands, and
    ''' that band's Details are not moved anywhere.
    ''' </summary>
    Public Sub Report_RemoveBand(ByVal BandName As String)
        If ChildBands.Count = 0 Then Exit Sub
        Dim RB As Band = ChildBands.Item(0)
        If RB.Name.ToUpper = BandName.ToUpper Then
            ChildBands.Clear()
            If RB.ChildBands.Count <> 0 Then
                ChildBands.Add(RB.ChildBands.Item(0))
            End If
            Exit Sub
        End If
        ' Deeper bands are handled recursively, starting with the top band as the parent.
        RemoveBand(RB, BandName)
    End Sub
    ''' <summary>
    ''' Runs the inherited reset first, then empties the local field definitions, which the
    ''' inherited reset cannot reach.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        LocalFieldDefinitions.Clear()
    End Sub
    ''' <summary>
    ''' In the designer the height comes from MinDesignHeight, which is never less than PageHeight,
    ''' so the design surface grows to fit every band. With PageHeight 1100, margins of 50 and 50
    ''' and content totalling 1500, the designer gets 1400 and other modes get 1000. The Integer
    ''' result is narrowed to Short on return.
    ''' </summary>
    Public Overrides Function UseableHeight() As Short
        If ReportMode = ReportModeEnum.Designer Then
            Return MinDesignHeight() - TopMargin - BottomMargin
        Else
            Return PageHeight - TopMargin - BottomMargin
        End If

    End Function
    ''' <summary>
    ''' PageWidth already reflects orientation; a width of 850 with margins of 50 on each side
    ''' leaves 750.
    ''' </summary>
    Public Overrides Function UseableWidth() As Short
        Return PageWidth - LeftMargin - RightMargin
    End Function
    ''' <summary>
    ''' Private to this class and distinct from the base class's SetDefaults, which the base
    ''' constructors and Clear run on their own; IncludeReportName defaults to True, the other
    ''' fields to empty, False or Nothing.
    ''' </summary>
    Private Sub SetDefaults()
        PublishContactIDColumn = ""
        PublishEmailColumn = ""
        PublishSMSColumn = ""
        SectionPerRecord = False
        SQL = ""
        Connection = Nothing
        IncludeReportName = True
    End Sub
    ''' <summary>
    ''' Recursive worker for Report_RemoveBand: on a name match with the first child of ParentBand,
    ''' that child's own first child takes its place. When the removed band has no child, its
    ''' Details are handed to ParentBand so they stay on the chain.
    ''' </summary>
    Private Sub RemoveBand(ByVal ParentBand As Band, ByVal BandName As String)
        If ParentBand.ChildBands.Count = 0 Then Exit Sub
        Dim RB As Band = ParentBand.ChildBands.Item(0)
        If RB.Name.ToUpper = BandName.ToUpper Then
            ParentBand.ChildBands.Clear()
            If RB.ChildBands.Count <> 0 Then
                ParentBand.ChildBands.Add(RB.ChildBands.Item(0))
            Else
                ParentBand.Details = RB.Details
            End If
            Exit Sub
        End If
        RemoveBand(RB, BandName)
    End Sub
    ''' <summary>
    ''' Recursive worker for Report_FindBand; returns Nothing once a band with no children is
    ''' reached.
    ''' </summary>
    Private Function FindBand(ByVal ParentBand As Band, ByVal BandName As String) As Band
        If ParentBand.ChildBands.Count = 0 Then Return Nothing
        Dim RB As Band = ParentBand.ChildBands.Item(0)
        If RB.Name.ToUpper = BandName.ToUpper Then
            Return RB
        End If
        Return FindBand(RB, BandName)

    End Function

End Class
