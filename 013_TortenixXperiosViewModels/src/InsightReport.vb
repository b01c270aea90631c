' Holds the full design of a top-level report: settings for splitting into sections and for
' publishing, the data query and connection, local field definitions, and page dimensions derived
' from the named page size and orientation. An instance is built empty for a document view model,
' copied from another report, or seeded from a template whose four header and footer sections are
' cloned in. Group bands form a single chain in which only the first child at each level is
' followed. The find and remove methods walk that chain by case-insensitive name, and removal
' closes the gap. Usable height and width subtract the margins from the page size, except in
' designer mode, where the height grows to fit every section.
Imports SkiaSharp
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Models

Public Class InsightReport

    Inherits InsightReportShared

    <Category("Section")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Create a new section for each data record")>
    Public Property SectionPerRecord As Boolean
        Get
            Return m_SectionPerRecord
        End Get
        Set(value As Boolean)
            m_SectionPerRecord = value
        End Set
    End Property

    Private m_SectionPerRecord As Boolean

    <Category("Section")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Create a new section when the value of this column changes")>
    Public Property SectionBandColumn As String
        Get
            Return m_SectionBandColumn
        End Get
        Set(value As String)
            m_SectionBandColumn = value
        End Set
    End Property

    Private m_SectionBandColumn As String

    <Category("Section")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Display the data in this column or columns in the section navigation pane")>
    Public Property SectionBandDescriptionColumn As String
        Get
            Return m_SectionBandDescriptionColumn
        End Get
        Set(value As String)
            m_SectionBandDescriptionColumn = value
        End Set
    End Property

    Private m_SectionBandDescriptionColumn As String

    ''' <summary>
    ''' Hidden from the property grid and set by no constructor here, so it starts at 0.
    ''' </summary>
    <Browsable(False)>
    Public Property SectionBandLevel As Integer
        Get
            Return m_SectionBandLevel
        End Get
        Set(value As Integer)
            m_SectionBandLevel = value
        End Set
    End Property

    Private m_SectionBandLevel As Integer

    <Category("Publish")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The column name of the column containing the ContactID of the contact receiving the published section")>
    Public Property PublishContactIDColumn As String
        Get
            Return m_PublishContactIDColumn
        End Get
        Set(value As String)
            m_PublishContactIDColumn = value
        End Set
    End Property

    Private m_PublishContactIDColumn As String

    <Category("Publish")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The column name of the column containing the User Email Address of the object receiving the published section")>
    Public Property PublishEmailColumn As String
        Get
            Return m_PublishEmailColumn
        End Get
        Set(value As String)
            m_PublishEmailColumn = value
        End Set
    End Property

    Private m_PublishEmailColumn As String

    <Category("Publish")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Key that identifies the Report when publishing")>
    Public Property PublishDocumentKey As String
        Get
            Return m_PublishDocumentKey
        End Get
        Set(value As String)
            m_PublishDocumentKey = value
        End Set
    End Property

    Private m_PublishDocumentKey As String

    <Category("Publish")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The column name of the column containing the User SMS of the object receiving the published section")>
    Public Property PublishSMSColumn As String
        Get
            Return m_PublishSMSColumn
        End Get
        Set(value As String)
            m_PublishSMSColumn = value
        End Set
    End Property

    Private m_PublishSMSColumn As String

    <Category("Publish")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Contact Type that receives this report")>
    Public Property PublishDocumentContactType As String
        Get
            Return m_PublishDocumentContactType
        End Get
        Set(value As String)
            m_PublishDocumentContactType = value
        End Set
    End Property

    Private m_PublishDocumentContactType As String

    ''' <summary>
    ''' Hidden from the grid; the copy constructor carries it over, unlike Source.
    ''' </summary>
    <Browsable(False)>
    Public Property ReportSource As String
        Get
            Return m_ReportSource
        End Get
        Set(value As String)
            m_ReportSource = value
        End Set
    End Property

    Private m_ReportSource As String

#Region "Design"

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The name of a template to apply to this report")>
    Public Property Template As String
        Get
            Return m_Template
        End Get
        Set(value As String)
            m_Template = value
        End Set
    End Property

    Private m_Template As String

    ''' <summary>
    ''' Set from outside. The copy constructor reads the source's TemplateDesign to pull in its page
    ''' header and footer sub areas, but does not copy the TemplateDesign reference itself.
    ''' </summary>
    Private m_TemplateDesign As InsightReportTemplate
    <Browsable(False)>
    Public Property TemplateDesign As InsightReportTemplate
        Get
            Return m_TemplateDesign
        End Get
        Set(value As InsightReportTemplate)
            m_TemplateDesign = value
        End Set
    End Property

    ''' <summary>
    ''' Derived, not stored: portrait returns the size's width and landscape its height, and
    ''' PageSize_Custom reads CustomPageWidth or CustomPageHeight instead of the PageSizes table.
    ''' For a size defined as 850 wide and 1100 high, landscape gives a PageWidth of 1100. The
    ''' setter discards its value, and ReadOnly(True) stops the grid from editing it.
    ''' </summary>
    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Description("The width of the report page including any margins")>
    Public Overrides Property PageWidth As Short
        Get
            ' Any failure inside, such as a name missing from PageSizeDefinitions or a value too
            ' large for Short, is rethrown as a plain Exception that names the page size, and the
            ' original exception is not attached.
            Try
                If PageOrientation = PageOrientationEnum.Portrait Then
                    If PageSizeName = "PageSize_Custom" Then
                        Return CShort(CustomPageWidth)
                    Else
                        Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageWidth)
                    End If
                Else
                    If PageSizeName = "PageSize_Custom" Then
                        Return CShort(CustomPageHeight)
                    Else
                        Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageHeight)
                    End If
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(value As Short)
        End Set
    End Property

    ''' <summary>
    ''' Mirror of PageWidth: portrait gives the size's height and landscape its width, so the two
    ''' swap together when the orientation changes.
    ''' </summary>
    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Description("The height of the report page including any margins")>
    Public Overrides Property PageHeight As Short
        Get
            Try
                If PageOrientation = PageOrientationEnum.Portrait Then
                    If PageSizeName = "PageSize_Custom" Then
                        Return CShort(CustomPageHeight)
                    Else
                        Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageHeight)
                    End If
                Else
                    If PageSizeName = "PageSize_Custom" Then
                        Return CShort(CustomPageWidth)
                    Else
                        Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageWidth)
                    End If
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(value As Short)
        End Set
    End Property

    ''' <summary>
    ''' SetDefaults makes this True, unlike the other Boolean setting in this class.
    ''' </summary>
    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Include the report name on the page at bottom left corner")>
    Public Property IncludeReportName As Boolean
        Get
            Return m_IncludeReportName
        End Get
        Set(value As Boolean)
            m_IncludeReportName = value
        End Set
    End Property

    Private m_IncludeReportName As Boolean

#End Region

#Region "Data"

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The SQL Command String")>
    Public Property SQL As String
        Get
            Return m_SQL
        End Get
        Set(value As String)
            m_SQL = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as "" and SetDefaults resets it to "", so it is Nothing only when a caller assigns
    ''' Nothing.
    ''' </summary>
    Private m_SQL As String = ""

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Data Connection")>
    Public Property Connection As DataConnection
        Get
            Return m_Connection
        End Get
        Set(value As DataConnection)
            m_Connection = value
        End Set
    End Property

    Private m_Connection As DataConnection

    <Browsable(False)>
    Public Property Source As String
        Get
            Return m_Source
        End Get
        Set(value As String)
            m_Source = value
        End Set
    End Property

    Private m_Source As String

#End Region

    ''' <summary>
    ''' Created on first read, so callers never get Nothing; the copy constructor and Clear rely on
    ''' this.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LocalFieldDefinitions As Dictionary(Of String, LocalFieldDefinition)
        Get
            If m_LocalFieldDefinitions Is Nothing Then
                m_LocalFieldDefinitions = New Dictionary(Of String, LocalFieldDefinition)
            End If
            Return m_LocalFieldDefinitions
        End Get
    End Property

    Private m_LocalFieldDefinitions As Dictionary(Of String, LocalFieldDefinition)

#Region "Constructors"

    ''' <summary>
    ''' The implicit parameterless base constructor runs first, and this class's SetDefaults then
    ''' fills the publish, section and data settings.
    ''' </summary>
    Public Sub New(ParentInsightDocumentReportViewModel As InsightDocumentReportViewModel)

        Me.ParentInsightDocumentReportViewModel = ParentInsightDocumentReportViewModel

        SetDefaults()

    End Sub

    ''' <summary>
    ''' Copies a report design. SetDefaults runs after the base copy, so any value not copied
    ''' below stays at its default.
    ''' </summary>
    Public Sub New(ReportDesign As InsightReport)
        MyBase.New(ReportDesign)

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

        ' isReport is true for any InsightReport, so only the template check decides. The
        ' template's sub areas are appended after any already in this report's PageHeader and
        ' PageFooter.
        If isReport() And ReportDesign.TemplateDesign IsNot Nothing Then
            For Each SA As SubArea In ReportDesign.TemplateDesign.PageHeader.SubAreas
                PageHeader.SubAreas.Add(SA)
            Next
            For Each SA As SubArea In ReportDesign.TemplateDesign.PageFooter.SubAreas
                PageFooter.SubAreas.Add(SA)
            Next
        End If

        ' Entries are added one at a time with Dictionary.Add, which throws ArgumentException if
        ' this report's dictionary already holds the key.
        For Each LocalFieldDefinitionKey As String In ReportDesign.LocalFieldDefinitions.Keys
            LocalFieldDefinitions.Add(LocalFieldDefinitionKey, ReportDesign.LocalFieldDefinitions(LocalFieldDefinitionKey))
        Next

        ' Formula fields are copied the same way, and Add throws in the same way on a key the
        ' dictionary already holds.
        For Each FormulaFieldDefinitionKey As String In ReportDesign.FormulaFieldDefinitions.Keys()
            FormulaFieldDefinitions.Add(FormulaFieldDefinitionKey, ReportDesign.FormulaFieldDefinitions(FormulaFieldDefinitionKey))
        Next

    End Sub

    ''' <summary>
    ''' Starts from the implicit base constructor and this class's defaults. Each of the template's
    ''' four sections is then given the matching section of this report through Clone. No data,
    ''' publish or band settings come from the template.
    ''' </summary>
    Public Sub New(ReportDesign As InsightReportTemplate)

        SetDefaults()

        ReportDesign.PageHeader.Clone(PageHeader)

        ReportDesign.PageFooter.Clone(PageFooter)

        ReportDesign.Header.Clone(Header)

        ReportDesign.Footer.Clone(Footer)

    End Sub

#End Region

    ''' <summary>
    ''' Only the chain of first child bands is searched, starting at the report's first band. Names
    ''' are compared case-insensitively, and other entries in any ChildBands list are never visited.
    ''' Returns Nothing when no band matches or the report has no bands. For a chain Title, Region,
    ''' City, searching "city" checks Title, then Region, then City.
    ''' </summary>
    Public Function Report_FindBand(BandName As String) As Band
        If ChildBands.Count <> 0 Then
            If ChildBands(0).Name.ToUpper = BandName.ToUpper Then
                Return ChildBands(0)
            Else
                Return FindBand(ChildBands(0), BandName)
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Recursive step: checks ParentBand's first child and descends from it, returning Nothing at
    ''' the first band that has no children.
    ''' </summary>
    Private Function FindBand(ParentBand As Band, BandName As String) As Band
        If ParentBand.ChildBands.Count <> 0 Then
            Dim ChildBand As Band = ParentBand.ChildBands(0)
            If ChildBand.Name.ToUpper = BandName.ToUpper Then
                Return ChildBand
            Else
                Return FindBand(ChildBand, BandName)
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' If the report's first band matches, ChildBands is cleared and that band's first child, if
    ''' any, becomes the first band; its Details are not moved here. Otherwise RemoveBand searches
    ''' further down. A name that matches nothing leaves the chain unchanged.
    ''' </summary>
    Public Sub Report_RemoveBand(BandName As String)
        If ChildBands.Count <> 0 Then
            Dim ReportTitleBand As Band = ChildBands(0)
            If ReportTitleBand.Name.ToUpper = BandName.ToUpper Then
                ChildBands.Clear()
                If ReportTitleBand.ChildBands.Count <> 0 Then
                    ChildBands.Add(ReportTitleBand.ChildBands(0))
                End If
            Else
                RemoveBand(ReportTitleBand, BandName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the matched band has a child, that child takes its place under ParentBand. When it is
    ''' the last band, ParentBand takes over its Details, so the detail sections stay in the report.
    ''' Removing City from Title, Region, City leaves Title, Region, with Region holding City's
    ''' details.
    ''' </summary>
    Private Sub RemoveBand(ParentBand As Band, BandName As String)
        If ParentBand.ChildBands.Count <> 0 Then
            Dim ChildBand As Band = ParentBand.ChildBands(0)
            If ChildBand.Name.ToUpper = BandName.ToUpper Then
                ParentBand.ChildBands.Clear()
                If ChildBand.ChildBands.Count <> 0 Then
                    ParentBand.ChildBands.Add(ChildBand.ChildBands(0))
                Else
                    ParentBand.Details = ChildBand.Details
                End If
            Else
                RemoveBand(ChildBand, BandName)
            End If
        End If
    End Sub

#Region "Overrides"

    ''' <summary>
    ''' The base reset runs first, then the local field definitions are emptied.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        LocalFieldDefinitions.Clear()
    End Sub

    ''' <summary>
    ''' In designer mode the height comes from MinDesignHeight, which is at least PageHeight and
    ''' grows to hold every section, so the design surface is never cut short. CShort throws
    ''' OverflowException if that total minus the margins exceeds the Short range. In other modes it
    ''' is the page height less both margins, e.g. 1100 - 50 - 50 = 1000.
    ''' </summary>
    Public Overrides Function UseableHeight() As Short
        If ReportMode = ReportModeEnum.Designer Then
            Return CShort(MinDesignHeight() - TopMargin - BottomMargin)
        Else
            Return (PageHeight - TopMargin) - BottomMargin
        End If
    End Function

    ''' <summary>
    ''' Width does not depend on the mode: it is the page width less the left and right margins, and
    ''' it flips with orientation because PageWidth does.
    ''' </summary>
    Public Overrides Function UseableWidth() As Short
        Return (PageWidth - LeftMargin) - RightMargin
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Resets only this class's settings; Clear does not call this method, so these values survive
    ''' a Clear.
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

#End Region

End Class
