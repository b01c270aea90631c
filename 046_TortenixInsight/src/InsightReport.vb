' Holds a full report design on top of InsightReportShared: section banding, publishing columns,
' SQL and connection, template, local field definitions and page size. The page width and height
' are worked out on each read from PageSizeName and PageOrientation. They come either from the
' custom dimensions or from a lookup in PageSizes.PageSizeDefinitions, and UseableWidth and
' UseableHeight subtract the margins from them. The constructors do one of four things: start from
' defaults, name the four page areas after the report, copy another design's settings and field
' definitions, or clone areas from a template. Bands are treated as a single chain that follows
' ChildBands(0), and both finding and removing by name walk that chain.
Imports System.Windows

Imports Tortenix.CoreV4
Imports Tortenix.Connector

''' <summary>
''' Full report design. Adds section and publish settings, SQL and connection, template link, local
''' fields, and page dimensions that follow size name and orientation.
''' </summary>
Public Class InsightReport
    Inherits InsightReportShared
    ''' <summary>
    ''' Stays Nothing until the LocalFieldDefinitions property first reads it. Clear and the copy
    ''' constructor both go through that property, so they never see Nothing here.
    ''' </summary>
    Private m_LocalFieldDefinitions As Dictionary(Of String, LocalFieldDefinition)

    Private m_SectionPerRecord As Boolean
    Private m_SectionBandColumn As String
    Private m_SectionBandDescriptionColumn As String
    ''' <summary>
    ''' Hidden from the property grid, and the constructor that copies another InsightReport does
    ''' not copy it, unlike the other section settings.
    ''' </summary>
    Private m_SectionBandLevel As Integer
    Private m_PublishContactIDColumn As String
    Private m_PublishEmailColumn As String
    Private m_PublishSMSColumn As String
    Private m_PublishDocumentKey As String
    Private m_PublishDocumentContactType As String
    Private m_ReportSource As String
    Private m_Template As String
    ''' <summary>
    ''' Read only through the copy constructor's check. When the source design has a template design
    ''' and the new object is a report, that template's page header and footer subareas are added to
    ''' this report.
    ''' </summary>
    Private m_TemplateDesign As InsightReportTemplate
    ''' <summary>
    ''' Starts as an empty string rather than Nothing. SetDefaults sets it again, and the copy
    ''' constructor then overwrites it with the source's value.
    ''' </summary>
    Private m_SQL As String = ""
    Private m_Connection As Connection

    ''' <summary>
    ''' Separate from ReportSource. None of the constructors here set it, and the copy constructor
    ''' does not copy it.
    ''' </summary>
    Private m_Source As String
    Private m_IncludeReportName As Boolean

    <ComponentModel.Category("Section")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("Create a new section for each data record")>
    Public Property SectionPerRecord As Boolean
        Get
            Return m_SectionPerRecord
        End Get
        Set(value As Boolean)
            m_SectionPerRecord = value
        End Set
    End Property

    <ComponentModel.Category("Section")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("Create a new section when the value of this column changes")>
    Public Property SectionBandColumn As String
        Get
            Return m_SectionBandColumn
        End Get
        Set(value As String)
            m_SectionBandColumn = value
        End Set
    End Property

    <ComponentModel.Category("Section")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("Display the data in this column or columns in the section navigation pane")>
    Public Property SectionBandDescriptionColumn As String
        Get
            Return m_SectionBandDescriptionColumn
        End Get
        Set(value As String)
            m_SectionBandDescriptionColumn = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property SectionBandLevel As Integer
        Get
            Return m_SectionBandLevel
        End Get
        Set(value As Integer)
            m_SectionBandLevel = value
        End Set
    End Property

    <ComponentModel.Category("Publish")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The column name of the column containing the ContactID of the contact receiving the published section")>
    Public Property PublishContactIDColumn As String
        Get
            Return m_PublishContactIDColumn
        End Get
        Set(value As String)
            m_PublishContactIDColumn = value
        End Set
    End Property

    <ComponentModel.Category("Publish")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The column name of the column containing the User Email Address of the object receiving the published section")>
    Public Property PublishEmailColumn As String
        Get
            Return m_PublishEmailColumn
        End Get
        Set(value As String)
            m_PublishEmailColumn = value
        End Set
    End Property

    <ComponentModel.Category("Publish")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The Key that identifies the Report when publishing")>
    Public Property PublishDocumentKey As String
        Get
            Return m_PublishDocumentKey
        End Get
        Set(value As String)
            m_PublishDocumentKey = value
        End Set
    End Property

    <ComponentModel.Category("Publish")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The column name of the column containing the User SMS of the object receiving the published section")>
    Public Property PublishSMSColumn As String
        Get
            Return m_PublishSMSColumn
        End Get
        Set(value As String)
            m_PublishSMSColumn = value
        End Set
    End Property

    <ComponentModel.Category("Publish")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The Contact Type that receives this report")>
    Public Property PublishDocumentContactType As String
        Get
            Return m_PublishDocumentContactType
        End Get
        Set(value As String)
            m_PublishDocumentContactType = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ReportSource As String
        Get
            Return m_ReportSource
        End Get
        Set(value As String)
            m_ReportSource = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The name of a template to apply to this report")>
    Public Property Template As String
        Get
            Return m_Template
        End Get
        Set(value As String)
            m_Template = value
        End Set
    End Property

    <ComponentModel.Category("Data")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The SQL Command String")>
    Public Property SQL As String
        Get
            Return m_SQL
        End Get
        Set(value As String)
            m_SQL = value
        End Set
    End Property

    <ComponentModel.Category("Data")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The Data Connection")>
    Public Property Connection() As Connection
        Get
            Return m_Connection
        End Get
        Set(value As Connection)
            m_Connection = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property TemplateDesign As InsightReportTemplate
        Get
            Return m_TemplateDesign
        End Get
        Set(value As InsightReportTemplate)
            m_TemplateDesign = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Source As String
        Get
            Return m_Source
        End Get
        Set(value As String)
            m_Source = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property LocalFieldDefinitions As Dictionary(Of String, LocalFieldDefinition)
        Get
            ' Creating the dictionary on first read lets callers add to it straight away without a
            ' null check.
            If m_LocalFieldDefinitions Is Nothing Then
                m_LocalFieldDefinitions = New Dictionary(Of String, LocalFieldDefinition)
            End If
            Return m_LocalFieldDefinitions
        End Get
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(True)>
    <ComponentModel.Description("The width of the report page including any margins")>
    Public Overrides Property PageWidth As Short
        Get
            ' Any failure, such as a size name missing from PageSizeDefinitions or a value outside
            ' the Short range, is rethrown as a plain Exception carrying only the size name. The
            ' original exception is not attached.
            Try
                ' Any orientation other than Portrait takes the landscape branch, so only Portrait
                ' keeps the stored dimensions as they are.
                If PageOrientation = System.Printing.PageOrientation.Portrait Then
                    ' The custom size skips the PageSizeDefinitions lookup and uses the report's
                    ' own custom dimensions instead.
                    If PageSizeName = "PageSize_Custom" Then
                        Return CType(Me.CustomPageWidth, Short)
                    Else
                        ' In portrait, a size defined as 850 wide by 1100 high gives a PageWidth
                        ' of 850.
                        Return CType(PageSizes.PageSizeDefinitions.Item(PageSizeName).PageWidth, Short)
                    End If
                Else
                    ' Landscape swaps the stored dimensions. A size defined as 850 wide by 1100
                    ' high gives a PageWidth of 1100.
                    If PageSizeName = "PageSize_Custom" Then
                        Return CType(CustomPageHeight, Short)
                    Else
                        Return CType(PageSizes.PageSizeDefinitions.Item(PageSizeName).PageHeight, Short)
                    End If
                End If
            Catch ex As Exception
                Throw New System.Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(value As Short)

        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(True)>
    <ComponentModel.Description("The height of the report page including any margins")>
    Public Overrides Property PageHeight As Short
        Get
            Try
                ' Same branching as PageWidth. In portrait, the 850 by 1100 size gives a
                ' PageHeight of 1100, and in landscape it gives 850.
                If PageOrientation = System.Printing.PageOrientation.Portrait Then
                    If PageSizeName = "PageSize_Custom" Then
                        Return CType(Me.CustomPageHeight, Short)
                    Else
                        Return CType(PageSizes.PageSizeDefinitions.Item(PageSizeName).PageHeight, Short)
                    End If
                Else
                    ' Mirrors PageWidth: in landscape the height is taken from the stored width.
                    If PageSizeName = "PageSize_Custom" Then
                        Return CType(Me.CustomPageWidth, Short)
                    Else
                        Return CType(PageSizes.PageSizeDefinitions.Item(PageSizeName).PageWidth, Short)
                    End If

                End If
            Catch ex As Exception
                Throw New System.Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(value As Short)

        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("Include the report name on the page at bottom left corner")>
    Public Property IncludeReportName As Boolean
        Get
            Return m_IncludeReportName
        End Get
        Set(value As Boolean)
            m_IncludeReportName = value
        End Set
    End Property

    ''' <summary>
    ''' Starts from the base defaults, then applies this class's defaults on top.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        SetDefaults()
    End Sub

    ''' <summary>
    ''' With ReportName "Sales", the four areas become Sales_PageHeader, Sales_PageFooter,
    ''' Sales_Header and Sales_Footer.
    ''' </summary>
    Public Sub New(ByVal ReportName As String)
        MyBase.New()
        SetDefaults()
        ' The names are set after SetDefaults. SetDefaults does not touch names, so this order
        ' only matters if SetDefaults changes.
        Me.Name = ReportName
        Me.PageHeader.Name = ReportName & "_PageHeader"
        Me.PageFooter.Name = ReportName & "_PageFooter"
        Me.Header.Name = ReportName & "_Header"
        Me.Footer.Name = ReportName & "_Footer"
    End Sub

    Public Sub New(ByVal ReportDesign As InsightReport)
        ' The base constructor receives the source design first. The settings below belong to this
        ' class and are copied one at a time afterwards.
        MyBase.New(ReportDesign)
        ' Defaults are set first, then the design settings below are copied over them.
        SetDefaults()
        Me.Template = ReportDesign.Template
        Me.SQL = ReportDesign.SQL
        Me.Connection = ReportDesign.Connection
        Me.SectionPerRecord = ReportDesign.SectionPerRecord
        Me.IncludeReportName = ReportDesign.IncludeReportName
        Me.PublishDocumentContactType = ReportDesign.PublishDocumentContactType
        Me.PublishContactIDColumn = ReportDesign.PublishContactIDColumn
        Me.PublishEmailColumn = ReportDesign.PublishEmailColumn
        Me.PublishSMSColumn = ReportDesign.PublishSMSColumn
        Me.SectionBandColumn = ReportDesign.SectionBandColumn
        Me.SectionBandDescriptionColumn = ReportDesign.SectionBandDescriptionColumn
        Me.ReportSource = ReportDesign.ReportSource
        ' EvaluateClassInstance belongs to the base class but is still copied here explicitly.
        Me.EvaluateClassInstance = ReportDesign.EvaluateClassInstance
        Me.PublishDocumentKey = ReportDesign.PublishDocumentKey
        ' And evaluates both operands. Template page header and footer areas are added to this
        ' report's own lists.
        If Me.isReport = True And ReportDesign.TemplateDesign IsNot Nothing Then
            ' Template subareas are appended after any subareas already in this report's page
            ' header and footer lists, so they come last in each list.
            For Each Section As SubArea In ReportDesign.TemplateDesign.PageHeader.SubAreas
                Me.PageHeader.SubAreas.Add(Section)
            Next Section
            For Each Section As SubArea In ReportDesign.TemplateDesign.PageFooter.SubAreas
                Me.PageFooter.SubAreas.Add(Section)
            Next Section
        End If
        ' Dictionary.Add throws ArgumentException if a key is already present in the target.
        For Each Key As String In ReportDesign.LocalFieldDefinitions.Keys
            ' Entries go into this report's own dictionary instance. Adding or removing keys later
            ' on either report does not change the other's key set.
            Me.LocalFieldDefinitions.Add(Key, ReportDesign.LocalFieldDefinitions(Key))
        Next Key
        For Each Key As String In ReportDesign.FormulaFieldDefinitions.Keys
            ' FormulaFieldDefinitions comes from the base class and is filled the same way. A key
            ' already present after the base constructor makes Add throw.
            Me.FormulaFieldDefinitions.Add(Key, ReportDesign.FormulaFieldDefinitions(Key))
        Next Key
    End Sub

    ''' <summary>
    ''' Only page header, page footer, header and footer come from the template. Each is cloned with
    ''' this report's matching area as the argument. No bands or details are taken.
    ''' </summary>
    Public Sub New(ByVal ReportDesign As InsightReportTemplate)
        MyBase.New()
        ' Defaults are applied before the template areas are cloned, so nothing SetDefaults
        ' touches is overwritten by the clones.
        SetDefaults()
        ReportDesign.PageHeader.Clone(Me.PageHeader)
        ReportDesign.PageFooter.Clone(Me.PageFooter)
        ReportDesign.Header.Clone(Me.Header)
        ReportDesign.Footer.Clone(Me.Footer)
    End Sub

    ''' <summary>
    ''' Bands form a chain in which only ChildBands(0) is followed at each level. Names match
    ''' case-insensitively, and the first match down the chain wins. Returns Nothing when there are
    ''' no bands or no match.
    ''' </summary>
    Public Function Report_FindBand(ByVal BandName As String) As Band
        ' Example: with the chain A, then B, then C, searching for "c" compares A here, then
        ' FindBand compares B and then C, and returns C. ToUpper uses the current culture for the
        ' comparison.
        If Me.ChildBands.Count <> 0 Then
            Dim ChildBand = Me.ChildBands(0)
            If ChildBand.Name.ToUpper = BandName.ToUpper Then
                Return ChildBand
            Else
                Return FindBand(ChildBand, BandName)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes the first band down the chain whose name matches case-insensitively. It does nothing
    ''' when the report has no bands or no band matches.
    ''' </summary>
    Public Sub Report_RemoveBand(ByVal BandName As String)
        If Me.ChildBands.Count <> 0 Then
            Dim ChildBand = Me.ChildBands(0)
            If ChildBand.Name.ToUpper = BandName.ToUpper Then
                ' Clear removes every child at this level, not only the match. The removed band's
                ' first child then moves up into its place, and any further children of the
                ' removed band are dropped.
                Me.ChildBands.Clear()
                ' Unlike RemoveBand, nothing is done with the removed band's Details at this
                ' level. Removing a top band that has no children leaves ChildBands empty.
                If ChildBand.ChildBands.Count <> 0 Then
                    Me.ChildBands.Add(ChildBand.ChildBands(0))
                End If
            Else
                ' Below the top level, the helper does the splice itself, acting on the parent of
                ' the matching band.
                RemoveBand(ChildBand, BandName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The base state is cleared first, then the local field definitions. Reading the property here
    ''' creates an empty dictionary if none existed yet.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        Me.LocalFieldDefinitions.Clear()
    End Sub

    Public Overrides Function UseableHeight() As Short
        ' In designer mode the area grows with content, because MinDesignHeight is at least
        ' PageHeight. A page 1100 high with margins of 50 and 50 gives 1000. A result outside the
        ' Short range throws OverflowException.
        If ReportMode = ReportTypes.ReportModeEnum.Designer Then
            Return CType(MinDesignHeight() _
            - Me.TopMargin - Me.BottomMargin, Short)
        Else
            ' Outside Designer mode, PageHeight throws its own exception for an unsupported size
            ' before any margin arithmetic runs.
            Return CType(Me.PageHeight _
            - Me.TopMargin - Me.BottomMargin, Short)
        End If
    End Function

    Public Overrides Function UseableWidth() As Short
        ' Uses PageWidth, which swaps in landscape. An 850 by 1100 size in landscape with left and
        ' right margins of 50 gives 1100 - 50 - 50 = 1000. A result outside the Short range throws
        ' OverflowException.
        Return CType(Me.PageWidth _
            - Me.LeftMargin - Me.RightMargin, Short)
    End Function

    ''' <summary>
    ''' Every constructor calls this before it copies values or sets names, so values copied
    ''' afterwards replace these defaults. IncludeReportName defaults to True. The section band
    ''' columns, template, publish key and contact type, and source settings are left as they are.
    ''' </summary>
    Private Sub SetDefaults()
        Me.PublishContactIDColumn = ""
        Me.PublishEmailColumn = ""
        Me.PublishSMSColumn = ""
        Me.SectionPerRecord = False
        Me.SQL = ""
        Me.Connection = Nothing
        Me.IncludeReportName = True
    End Sub

    ''' <summary>
    ''' Splices the named band out of the chain below ParentBand. Its first child takes its place.
    ''' </summary>
    Private Sub RemoveBand(ParentBand As Band, ByVal BandName As String)
        ' A parent with no children ends the walk, and nothing is removed.
        If ParentBand.ChildBands.Count <> 0 Then
            Dim ChildBand = ParentBand.ChildBands(0)
            If ChildBand.Name.ToUpper = BandName.ToUpper Then
                ' As at the top level, every child at this level is dropped, and at most the
                ' removed band's first child is put back.
                ParentBand.ChildBands.Clear()
                If ChildBand.ChildBands.Count <> 0 Then
                    ParentBand.ChildBands.Add(ChildBand.ChildBands(0))
                Else
                    ' When the removed band has no child, the parent takes over its Details so the
                    ' detail sections stay in the chain.
                    ParentBand.Details = ChildBand.Details
                End If
            Else
                ' Each call moves one band further down the chain, so the recursion depth grows
                ' with the length of the chain.
                RemoveBand(ChildBand, BandName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same comparison as Report_FindBand, one level deeper per call. It returns Nothing
    ''' when it reaches a band with no children.
    ''' </summary>
    Private Function FindBand(ParentBand As Band, ByVal BandName As String) As Band
        If ParentBand.ChildBands.Count <> 0 Then
            Dim ChildBand = ParentBand.ChildBands(0)
            If ChildBand.Name.ToUpper = BandName.ToUpper Then
                Return ChildBand
            Else
                Return FindBand(ChildBand, BandName)
            End If
        End If
        Return Nothing
    End Function

End Class
