' Provides the layout and data settings shared by reports, sub reports and templates: margins,
' page background and border, data member, sort order and formula field definitions. These sit
' alongside the header, footer, detail and band structure the class works with. Derived classes
' supply the page size and usable area. The is* checks and as* conversions let code branch on the
' concrete type. MinDesignHeight and GetSortOrder walk the same chain of first child bands used by
' InsightReport's band methods, and SetDefaults rebuilds the section and formula collections from
' both constructors and from Clear.
Imports System.ComponentModel

Public MustInherit Class InsightReportBase

    Inherits SegmentBase

    ''' <summary>
    ''' Abstract so that each report kind decides how the page size is derived; MinDesignHeight uses
    ''' PageHeight as its floor.
    ''' </summary>
    Public MustOverride Property PageWidth As Short
    Public MustOverride Property PageHeight As Short

    Public MustOverride Function UseableHeight() As Short
    Public MustOverride Function UseableWidth() As Short

    <Browsable(False)>
    Public Property DefinitionXMLVersion As Short
        Get
            Return m_DefinitionXMLVersion
        End Get
        Set(value As Short)
            m_DefinitionXMLVersion = value
        End Set
    End Property

    Private m_DefinitionXMLVersion As Short

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Data Sort Order")>
    Public Property OrderBy As List(Of TableColumnPair)
        Get
            Return m_OrderBy
        End Get
        Set(value As List(Of TableColumnPair))
            m_OrderBy = value
        End Set
    End Property

    ''' <summary>
    ''' Initialised with the field rather than in SetDefaults, so SetDefaults does not empty it, and
    ''' the copy constructor does not carry over the source's list. GetSortOrder appends these
    ''' column names after the band columns.
    ''' </summary>
    Private m_OrderBy As New List(Of TableColumnPair)

    ''' <summary>
    ''' Passed to each band's OrderBy in GetSortOrder; InsightReport's copy constructor copies the
    ''' reference across.
    ''' </summary>
    <Browsable(False)>
    Public Property EvaluateClassInstance As Object
        Get
            Return m_EvaluateClassInstance
        End Get
        Set(value As Object)
            m_EvaluateClassInstance = value
        End Set
    End Property

    Private m_EvaluateClassInstance As Object

    ''' <summary>
    ''' SetDefaults sets Designer, so a new or cleared report measures its usable height from
    ''' MinDesignHeight until the mode is changed.
    ''' </summary>
    <Browsable(False)>
    Public Property ReportMode As ReportModeEnum
        Get
            Return m_ReportMode
        End Get
        Set(value As ReportModeEnum)
            m_ReportMode = value
        End Set
    End Property

    Private m_ReportMode As ReportModeEnum

#Region "Design"

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The top margin of the report page")>
    Public Property TopMargin As Short
        Get
            Return m_TopMargin
        End Get
        Set(value As Short)
            m_TopMargin = value
        End Set
    End Property

    Private m_TopMargin As Short

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The bottom margin of the report page")>
    Public Property BottomMargin As Short
        Get
            Return m_BottomMargin
        End Get
        Set(value As Short)
            m_BottomMargin = value
        End Set
    End Property

    Private m_BottomMargin As Short

    <Category("Design")>
    <TypeConverter("Int16Converter")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The left margin of the report page")>
    Public Property LeftMargin As Short
        Get
            Return m_LeftMargin
        End Get
        Set(value As Short)
            m_LeftMargin = value
        End Set
    End Property

    Private m_LeftMargin As Short

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The right margin of the report page")>
    Public Property RightMargin As Short
        Get
            Return m_RightMargin
        End Get
        Set(value As Short)
            m_RightMargin = value
        End Set
    End Property

    Private m_RightMargin As Short

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The background colour of the report page")>
    Public Property Background As String
        Get
            Return m_Background
        End Get
        Set(value As String)
            m_Background = value
        End Set
    End Property

    Private m_Background As String

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Page Border Required")>
    Public Property PageBorder As PageBorderTypeEnum
        Get
            Return m_PageBorder
        End Get
        Set(value As PageBorderTypeEnum)
            m_PageBorder = value
        End Set
    End Property

    Private m_PageBorder As PageBorderTypeEnum

    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Page Border Colour")>
    Public Property PageBorderStroke As String
        Get
            Return m_PageBorderStroke
        End Get
        Set(value As String)
            m_PageBorderStroke = value
        End Set
    End Property

    Private m_PageBorderStroke As String

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Data Member")>
    Public Property DataMember As String
        Get
            Return m_DataMember
        End Get
        Set(value As String)
            m_DataMember = value
        End Set
    End Property

    Private m_DataMember As String

#End Region

    ''' <summary>
    ''' SetDefaults already creates the dictionary, and the lazy check covers a field that is still
    ''' Nothing, so the property never returns Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property FormulaFieldDefinitions As Dictionary(Of String, FormulaFieldDefinition)
        Get
            If m_FormulaFieldDefinitions Is Nothing Then
                m_FormulaFieldDefinitions = New Dictionary(Of String, FormulaFieldDefinition)
            End If
            Return m_FormulaFieldDefinitions
        End Get
    End Property

    Private m_FormulaFieldDefinitions As Dictionary(Of String, FormulaFieldDefinition)

#Region "Constructors"

    Public Sub New()

        SetDefaults()

    End Sub

    ''' <summary>
    ''' Copies the page layout and data member from another design and makes that design this one's
    ''' Parent, the link PrimaryReport follows. OrderBy, ReportMode, EvaluateClassInstance and the
    ''' formula definitions are not copied here.
    ''' </summary>
    Public Sub New(ReportDesign As InsightReportBase)

        SetDefaults()

        Parent = ReportDesign

        TopMargin = ReportDesign.TopMargin
        BottomMargin = ReportDesign.BottomMargin
        LeftMargin = ReportDesign.LeftMargin
        RightMargin = ReportDesign.RightMargin
        Background = ReportDesign.Background
        PageBorder = ReportDesign.PageBorder
        PageBorderStroke = ReportDesign.PageBorderStroke
        DataMember = ReportDesign.DataMember

    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Resets the base structure and then reapplies this class's defaults. That replaces the
    ''' header, footer and details with new empty ones and discards the formula definitions.
    ''' </summary>
    Public Overridable Sub Clear()
        MyBase.Clear()
        SetDefaults()
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' These checks use TypeOf, so a class derived from any of these types also passes.
    ''' </summary>
    Public Function isSubReport() As Boolean
        If TypeOf Me Is InsightSubReport Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function isReport() As Boolean
        If TypeOf Me Is InsightReport Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function isTemplate() As Boolean
        If TypeOf Me Is InsightReportTemplate Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function isReportOrTemplate() As Boolean
        If TypeOf Me Is InsightReport Or TypeOf Me Is InsightReportTemplate Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each as* method converts Me implicitly to the requested type. The conversion throws
    ''' InvalidCastException when Me is not that type, so callers check with the matching is* method
    ''' first.
    ''' </summary>
    Public Function asReport() As InsightReport
        Return Me
    End Function

    Public Function asSubReport() As InsightSubReport
        Return Me
    End Function

    Public Function asTemplate() As InsightReportTemplate
        Return Me
    End Function

    Public Function asReportShared() As InsightReportShared
        Return Me
    End Function

    ''' <summary>
    ''' Adds up the height needed to show every section once: page header and footer sub areas
    ''' (reports only), the header and footer, and each band in the first-child chain with its
    ''' header, footer and first detail. The design's own first detail is added last. Only
    ''' Details(0) is counted at each level. With sections summing to 900 on an 1100 page it returns
    ''' 1100; at 1500 it returns 1500.
    ''' </summary>
    Public Function MinDesignHeight() As Integer
        Dim SegmentHeight As Integer = 0
        If isReport() Then
            For Each ReportSubArea As SubArea In asReport.PageHeader.SubAreas
                SegmentHeight += ReportSubArea.Height
            Next
            For Each ReportSubArea As SubArea In asReport.PageFooter.SubAreas
                SegmentHeight += ReportSubArea.Height
            Next
        End If
        For Each ReportSubArea As SubArea In Header.SubAreas
            SegmentHeight += ReportSubArea.Height
        Next
        For Each ReportSubArea As SubArea In Footer.SubAreas
            SegmentHeight += ReportSubArea.Height
        Next
        If ChildBands.Count <> 0 Then
            Dim NextChildBand As Band = ChildBands(0)
            ' Follows the chain until a band has no children, the same path Report_FindBand takes.
            Do Until NextChildBand Is Nothing
                For Each GroupSubArea As SubArea In NextChildBand.Header.SubAreas
                    SegmentHeight += GroupSubArea.Height
                Next
                For Each GroupSubArea As SubArea In NextChildBand.Footer.SubAreas
                    SegmentHeight += GroupSubArea.Height
                Next
                If NextChildBand.Details.Count <> 0 Then
                    For Each DetailSubArea As SubArea In NextChildBand.Details(0).SubAreas
                        SegmentHeight += DetailSubArea.Height
                    Next
                End If
                If NextChildBand.ChildBands.Count <> 0 Then
                    NextChildBand = NextChildBand.ChildBands(0)
                Else
                    NextChildBand = Nothing
                End If
            Loop
        End If
        If Details.Count <> 0 Then
            For Each DetailSubArea As SubArea In Details(0).SubAreas
                SegmentHeight += DetailSubArea.Height
            Next
        End If
        If SegmentHeight < PageHeight Then
            Return PageHeight
        Else
            Return SegmentHeight
        End If
    End Function

    ''' <summary>
    ''' Returns the report that owns this design. A report returns itself. A template returns
    ''' its Parent, or itself when it has none. A sub report follows Parent links up to the
    ''' first report or template, and returns that one's primary report.
    ''' </summary>
    Public Function PrimaryReport() As InsightReportShared
        If isReport() Then
            Return asReportShared()
        ElseIf isTemplate() Then
            If asTemplate.Parent Is Nothing Then
                Return asReportShared()
            Else
                Return asTemplate.Parent
            End If
        Else
            Dim SubReportParent As InsightReportBase = asSubReport.Parent
            ' If the chain ends without reaching a report or template, SubReportParent becomes
            ' Nothing and the isReportOrTemplate call throws NullReferenceException.
            While Not SubReportParent.isReportOrTemplate
                SubReportParent = SubReportParent.Parent
            End While
            ' SubReportParent is now a report or template, so the recursive call ends in one of
            ' the first two branches.
            Return SubReportParent.PrimaryReport()
        End If
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of column names. Band columns come first, outermost band
    ''' first, for each band whose OrderBy returns True for EvaluateClassInstance and its header's
    ''' DataRow. The report's own OrderBy columns follow. Bands Region (sorted) then City (not
    ''' sorted), with OrderBy holding Name, give "Region,Name". Returns "" when nothing sorts, and
    ''' names carry no direction or table prefix.
    ''' </summary>
    Public Function GetSortOrder() As String

        Dim SortOrder As String = ""

        If ChildBands.Count <> 0 Then
            Dim NextChildBand As Band = ChildBands(0)
            Do Until NextChildBand Is Nothing
                If NextChildBand.OrderBy(EvaluateClassInstance, NextChildBand.Header.DataRow) Then
                    ' A comma is added only between entries, so the result never starts or ends
                    ' with one.
                    If SortOrder <> "" Then
                        SortOrder &= ","
                    End If
                    SortOrder &= NextChildBand.BandDataColumn
                End If
                If NextChildBand.ChildBands.Count <> 0 Then
                    NextChildBand = NextChildBand.ChildBands(0)
                Else
                    NextChildBand = Nothing
                End If
            Loop
        End If

        For Each ReportOrderBy As TableColumnPair In OrderBy
            If SortOrder <> "" Then
                SortOrder &= ","
            End If
            SortOrder &= ReportOrderBy.ColumnName
        Next

        Return SortOrder

    End Function

#End Region

#Region "Shared Private Methods"

    ''' <summary>
    ''' Called from both constructors and from Clear, so each call discards the existing header,
    ''' footer, details and formula definitions. The new header and footer are created with Me as
    ''' their owner.
    ''' </summary>
    Private Sub SetDefaults()

        m_Header = New Header(Me)
        m_Details = New List(Of Detail)
        m_Footer = New Footer(Me)
        ReportMode = ReportModeEnum.Designer
        Background = "Transparent"
        PageBorder = PageBorderTypeEnum.None
        PageBorderStroke = "Black"
        DataMember = ""
        m_FormulaFieldDefinitions = New Dictionary(Of String, FormulaFieldDefinition)

    End Sub

#End Region

End Class
