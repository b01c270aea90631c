' Holds the page layout (margins, background, border), data binding (data member, sort columns,
' formula field definitions) and mode of a report design, on top of the header, details and footer
' structure kept in inherited fields. SetDefaults builds a fresh header, empty detail list and
' footer and resets appearance; both constructors and Clear call it, so each of them discards any
' existing sections. Type tests and casts let shared code branch on the concrete kind of design.
' MinDesignHeight, PrimaryReport and GetSortOrder walk the band chain or the Parent chain to get
' the design height, the top-level report and the sort string.
Imports Tortenix.CoreV4

Public MustInherit Class InsightReportBase
    Inherits SegmentBase

    ''' <summary>
    ''' Margins are plain Short values; the setters store whatever is given, with no range check
    ''' against the page size.
    ''' </summary>
    Private m_TopMargin As Short
    Private m_BottomMargin As Short
    Private m_LeftMargin As Short
    Private m_RightMargin As Short
    Private m_Background As System.Windows.Media.SolidColorBrush
    Private m_PageBorder As ReportTypes.PageBorderTypeEnum
    Private m_PageBorderStroke As System.Windows.Media.SolidColorBrush
    Private m_DataMember As String

    Private m_ReportMode As ReportTypes.ReportModeEnum
    ''' <summary>
    ''' Passed unchanged to each band's OrderBy call in GetSortOrder; it is never set or reset
    ''' inside this class.
    ''' </summary>
    Private m_EvaluateClassInstance As Object
    ''' <summary>
    ''' Starts as an empty list so GetSortOrder can loop over it at once. The OrderBy setter
    ''' replaces it, and SetDefaults does not reset it, so Clear keeps the sort columns.
    ''' </summary>
    Private m_OrderBy As New List(Of TableColumnPair)
    ''' <summary>
    ''' Kept as Object, so it stays Nothing until DefinitionXMLVersion is set.
    ''' </summary>
    Private m_DefinitionXMLVersion As Object
    Private m_FormulaFieldDefinitions As Dictionary(Of String, FormulaFieldDefinition)

    Public MustOverride Property PageWidth As Short
    Public MustOverride Property PageHeight As Short
    Public MustOverride Function UseableHeight() As Short
    Public MustOverride Function UseableWidth() As Short
    <ComponentModel.Browsable(False)>
    Public Property DefinitionXMLVersion As Short
        Get
            ' CShort on a Nothing Object yields 0, so a design whose version was never set reports
            ' version 0 rather than failing.
            Return CShort(m_DefinitionXMLVersion)
        End Get
        Set(value As Short)
            m_DefinitionXMLVersion = value
        End Set
    End Property

    <ComponentModel.Category("Data")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("Data Sort Order")>
    Public Property OrderBy As List(Of TableColumnPair)
        Get
            Return m_OrderBy
        End Get
        Set(value As List(Of TableColumnPair))
            m_OrderBy = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property EvaluateClassInstance() As Object
        Get
            Return m_EvaluateClassInstance
        End Get
        Set(value As Object)
            m_EvaluateClassInstance = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ReportMode As ReportTypes.ReportModeEnum
        Get
            Return m_ReportMode
        End Get
        Set(value As ReportTypes.ReportModeEnum)
            m_ReportMode = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The top margin of the report page")>
    Public Property TopMargin As Short
        Get
            Return m_TopMargin
        End Get
        Set(value As Short)
            m_TopMargin = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The bottom margin of the report page")>
    Public Property BottomMargin As Short
        Get
            Return m_BottomMargin
        End Get
        Set(value As Short)
            m_BottomMargin = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.TypeConverterAttribute("Int16Converter")> _
<ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The left margin of the report page")>
    Public Property LeftMargin As Short
        Get
            Return m_LeftMargin
        End Get
        Set(value As Short)
            m_LeftMargin = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The right margin of the report page")>
    Public Property RightMargin As Short
        Get
            Return m_RightMargin
        End Get
        Set(value As Short)
            m_RightMargin = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The background colour of the report page")>
    Public Property Background() As System.Windows.Media.SolidColorBrush
        Get
            Return m_Background
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            m_Background = value
        End Set
    End Property

    <ComponentModel.Category("Design")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The Page Border Required")>
    Public Property PageBorder() As ReportTypes.PageBorderTypeEnum
        Get
            Return m_PageBorder
        End Get
        Set(value As ReportTypes.PageBorderTypeEnum)
            m_PageBorder = value
        End Set
    End Property

    <ComponentModel.Category("Border")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Description("The Page Border Colour")>
    Public Property PageBorderStroke() As System.Windows.Media.SolidColorBrush
        Get
            Return m_PageBorderStroke
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            m_PageBorderStroke = value
        End Set
    End Property

    <ComponentModel.Category("Data")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.ReadOnly(False)>
    <ComponentModel.Editor(GetType(PropertyEditorDataMember), GetType(System.Drawing.Design.UITypeEditor))>
    <ComponentModel.Description("Data Member")>
    Public Property DataMember As String
        Get
            Return m_DataMember
        End Get
        Set(value As String)
            m_DataMember = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property FormulaFieldDefinitions As Dictionary(Of String, FormulaFieldDefinition)
        Get
            ' Created on first read if absent, so callers never get Nothing. SetDefaults also
            ' replaces it, which drops every definition on construction and on Clear.
            If m_FormulaFieldDefinitions Is Nothing Then
                m_FormulaFieldDefinitions = New Dictionary(Of String, FormulaFieldDefinition)
            End If
            Return m_FormulaFieldDefinitions
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        SetDefaults()
    End Sub

    ''' <summary>
    ''' Makes the source design the Parent and copies only its page settings and DataMember.
    ''' Sections, OrderBy, formula definitions and ReportMode keep the defaults from SetDefaults.
    ''' The brushes are the same objects as the source's, because the setters store the reference
    ''' they are given.
    ''' </summary>
    Public Sub New(ByVal ReportDesign As InsightReportBase)
        MyBase.New()
        SetDefaults()
        Me.Parent = ReportDesign
        Me.TopMargin = ReportDesign.TopMargin
        Me.BottomMargin = ReportDesign.BottomMargin
        Me.LeftMargin = ReportDesign.LeftMargin
        Me.RightMargin = ReportDesign.RightMargin
        Me.Background = ReportDesign.Background
        Me.PageBorder = ReportDesign.PageBorder
        Me.PageBorderStroke = ReportDesign.PageBorderStroke
        Me.DataMember = ReportDesign.DataMember
    End Sub

    ''' <summary>
    ''' Shadows rather than Overrides: calling Clear through a SegmentBase reference runs only the
    ''' base Clear and skips SetDefaults.
    ''' </summary>
    Public Overridable Shadows Sub Clear()
        MyBase.Clear()
        SetDefaults()
    End Sub

    ''' <summary>
    ''' Margins, OrderBy, EvaluateClassInstance and DefinitionXMLVersion are not touched here, so
    ''' after Clear they keep their earlier values; on a new object the margins are 0.
    ''' </summary>
    Private Sub SetDefaults()
        m_Header = New Header(Me)
        m_Details = New List(Of Detail)
        m_Footer = New Footer(Me)
        ' Every construction and every Clear puts the design back into Designer mode.
        Me.ReportMode = ReportTypes.ReportModeEnum.Designer
        Me.Background = System.Windows.Media.Brushes.Transparent
        Me.PageBorder = ReportTypes.PageBorderTypeEnum.None
        Me.PageBorderStroke = System.Windows.Media.Brushes.Black
        Me.DataMember = ""
        m_FormulaFieldDefinitions = New Dictionary(Of String, FormulaFieldDefinition)
    End Sub

    ''' <summary>
    ''' TypeOf is also true for subclasses, so these tests hold for any class derived from the named
    ''' type.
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
    ''' These casts throw InvalidCastException when the design is not of that type, so callers
    ''' should test first with the matching is function.
    ''' </summary>
    Public Function asReport() As InsightReport
        Return CType(Me, InsightReport)
    End Function

    Public Function asSubReport() As InsightSubReport
        Return CType(Me, InsightSubReport)
    End Function

    Public Function asTemplate() As InsightReportTemplate
        Return CType(Me, InsightReportTemplate)
    End Function

    ''' <summary>
    ''' There is no is test matching InsightReportShared; PrimaryReport relies on reports and
    ''' templates being castable to it.
    ''' </summary>
    Public Function asReportShared() As InsightReportShared
        Return CType(Me, InsightReportShared)
    End Function

    ''' <summary>
    ''' Adds up the heights of every sub-area that would appear once on a page. For an InsightReport
    ''' these are the page header and footer; for every design they also include its own header and
    ''' footer, each band down the first-child chain and the first detail. The result never falls
    ''' below PageHeight.
    ''' </summary>
    Public Function MinDesignHeight() As Integer
        Dim m_Height As Integer = 0
        ' Page header and footer exist only on InsightReport, so other kinds skip them.
        If isReport() Then
            For Each Section As SubArea In CType(Me, InsightReport).PageHeader.SubAreas
                m_Height += Section.Height
            Next Section
            For Each Section As SubArea In CType(Me, InsightReport).PageFooter.SubAreas
                m_Height += Section.Height
            Next Section
        End If
        For Each Section As SubArea In Me.Header.SubAreas
            m_Height += Section.Height
        Next Section
        For Each Section As SubArea In Me.Footer.SubAreas
            m_Height += Section.Height
        Next Section
        ' Only ChildBands(0) is followed at each level; sibling bands at the same level add
        ' nothing to the height.
        If Me.ChildBands.Count <> 0 Then
            Dim ChildBand As Band = Me.ChildBands(0)
            Do Until ChildBand Is Nothing
                For Each Section As SubArea In ChildBand.Header.SubAreas
                    m_Height += Section.Height
                Next Section
                For Each Section As SubArea In ChildBand.Footer.SubAreas
                    m_Height += Section.Height
                Next Section
                ' Only the first detail's sub-areas are counted, as one detail row's worth of
                ' height.
                If ChildBand.Details.Count <> 0 Then
                    For Each Section As SubArea In ChildBand.Details(0).SubAreas
                        m_Height += Section.Height
                    Next Section
                End If
                If ChildBand.ChildBands.Count <> 0 Then
                    ChildBand = ChildBand.ChildBands(0)
                Else
                    ChildBand = Nothing
                End If
            Loop
        End If
        If Me.Details.Count <> 0 Then
            For Each Section As SubArea In Me.Details(0).SubAreas
                m_Height += Section.Height
            Next Section
        End If
        ' Example: with PageHeight 1100, sections totalling 800 give 1100, and sections totalling
        ' 1300 give 1300.
        If m_Height < Me.PageHeight Then
            Return Me.PageHeight
        Else
            Return m_Height
        End If
    End Function

    ''' <summary>
    ''' A report returns itself. A template returns its parent, or itself when it has none. A
    ''' subreport climbs Parent until it reaches an InsightReport or a template, and returns that
    ''' one's primary report.
    ''' </summary>
    Public Function PrimaryReport() As InsightReportShared
        If Me.isReport Then
            Return CType(Me, InsightReportShared)
        ElseIf Me.isTemplate Then
            If Me.asTemplate.Parent Is Nothing Then
                Return CType(Me, InsightReportShared)
            Else
                Return CType(Me.asTemplate.Parent, InsightReportShared)
            End If
        Else
            ' Each parent up the chain must be an InsightReportBase, and the chain must reach an
            ' InsightReport or a template. Otherwise the cast throws InvalidCastException, or a
            ' Nothing parent throws NullReferenceException.
            Dim m_Report As InsightReportBase = CType(Me.asSubReport.Parent, InsightReportBase)
            ' A report or template ends the climb, and its own PrimaryReport branch above then
            ' gives the result.
            Do Until m_Report.isReportOrTemplate = True
                m_Report = CType(m_Report.Parent, InsightReportBase)
            Loop
            Return m_Report.PrimaryReport()
        End If

    End Function

    ''' <summary>
    ''' Builds a comma-separated list of column names. First come the BandDataColumn values of bands
    ''' down the first-child chain whose OrderBy call returns True, from the outermost band inward.
    ''' Then come the names in this design's OrderBy list. Example: one band on "Region" that sorts,
    ''' plus OrderBy of Date and Amount, gives "Region,Date,Amount"; with neither the result is an
    ''' empty string.
    ''' </summary>
    Public Function GetSortOrder() As String
        Dim SortOrder As String = ""
        If ChildBands.Count <> 0 Then
            Dim ChildBand As Band = ChildBands(0)
            Do Until ChildBand Is Nothing
                ' Whether a band contributes depends on its own OrderBy answer for
                ' EvaluateClassInstance and the header's DataRow, so a band whose answer is False
                ' adds no column.
                If ChildBand.OrderBy(EvaluateClassInstance, ChildBand.Header.DataRow) Then
                    ' The comma goes before each entry except the first, so the string never
                    ' starts or ends with a separator.
                    If SortOrder <> "" Then SortOrder += ","
                    SortOrder += ChildBand.BandDataColumn
                End If
                If ChildBand.ChildBands.Count <> 0 Then
                    ChildBand = ChildBand.ChildBands(0)
                Else
                    ChildBand = Nothing
                End If
            Loop
        End If
        ' Only ColumnName is appended; no sort direction is added to the string.
        For Each item In OrderBy
            If SortOrder <> "" Then SortOrder += ","
            SortOrder += item.ColumnName
        Next item
        Return SortOrder
    End Function

End Class
