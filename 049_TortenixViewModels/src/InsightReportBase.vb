' Common base for reports, sub-reports and templates: it holds page margins, background and border
' settings, the data member, sort columns and formula field definitions, and leaves page size and
' usable area to subclasses. SetDefaults builds a fresh header, details list, footer and formula
' dictionary and is run by both constructors and by Clear, so each of these starts from the same
' empty state. The is and as helpers test or cast the concrete type, and MinDesignHeight,
' PrimaryReport and GetSortOrder use them while walking the single band chain reached through the
' first entry of each ChildBands list.
Imports Tortenix.Core
Public MustInherit Class InsightReportBase
    Inherits SegmentBase
    Public MustOverride Property PageWidth() As Short
    Public MustOverride Property PageHeight() As Short
    <System.ComponentModel.Browsable(False)> _
    Public Property DefinitionXMLVersion() As Short
        Get
            Return m_DefinitionXMLVersion
        End Get
        Set(ByVal value As Short)
            m_DefinitionXMLVersion = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as Object although the property is Short; before any assignment the getter converts
    ''' Nothing to 0.
    ''' </summary>
    Private m_DefinitionXMLVersion As Object
    Public MustOverride Function UseableHeight() As Short
    Public MustOverride Function UseableWidth() As Short
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
 <System.ComponentModel.Description("Data Sort Order")> _
    Public Property OrderBy() As List(Of TableColumnPair)
        Get
            Return m_OrderBy
        End Get
        Set(ByVal value As List(Of TableColumnPair))
            m_OrderBy = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list; assigning Nothing makes GetSortOrder throw a NullReferenceException
    ''' when it loops over it.
    ''' </summary>
    Private m_OrderBy As New List(Of TableColumnPair)
    <System.ComponentModel.Browsable(False)> _
    Public Property EvaluateClassInstance() As Object
        Get
            Return m_EvaluateClassInstance
        End Get
        Set(ByVal value As Object)
            m_EvaluateClassInstance = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ReportMode() As ReportModeEnum
        Get
            Return m_ReportMode

        End Get
        Set(ByVal value As ReportModeEnum)
            m_ReportMode = value
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The top margin of the report page")> _
    Public Property TopMargin() As Short
        Get
            Return m_TopMargin
        End Get
        Set(ByVal value As Short)
            m_TopMargin = value
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The bottom margin of the report page")> _
    Public Property BottomMargin() As Short
        Get
            Return m_BottomMargin
        End Get
        Set(ByVal value As Short)
            m_BottomMargin = value
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
   <System.ComponentModel.TypeConverter("Int16Converter")> _
        <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The left margin of the report page")> _
    Public Property LeftMargin() As Short
        Get
            Return m_LeftMargin
        End Get
        Set(ByVal value As Short)
            m_LeftMargin = value
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The right margin of the report page")> _
    Public Property RightMargin() As Short
        Get
            Return m_RightMargin
        End Get
        Set(ByVal value As Short)
            m_RightMargin = value
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The background colour of the report page")> _
    Public Property Background() As String
        Get
            Return m_Background
        End Get
        Set(ByVal value As String)
            m_Background = value
        End Set
    End Property
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The Page Border Required")> _
    Public Property PageBorder() As PageBorderTypeEnum
        Get
            Return m_PageBorder
        End Get
        Set(ByVal value As PageBorderTypeEnum)
            m_PageBorder = value
        End Set
    End Property
    <System.ComponentModel.Category("Border")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The Page Border Colour")> _
    Public Property PageBorderStroke() As String
        Get
            Return m_PageBorderStroke
        End Get
        Set(ByVal value As String)
            m_PageBorderStroke = value
        End Set
    End Property
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Data Member")> _
    Public Property DataMember() As String
        Get
            Return m_DataMember
        End Get
        Set(ByVal value As String)
            m_DataMember = value
        End Set
    End Property
    Private m_TopMargin As Short
    Private m_BottomMargin As Short
    Private m_LeftMargin As Short
    Private m_RightMargin As Short
    Private m_Background As String
    Private m_PageBorder As PageBorderTypeEnum
    Private m_PageBorderStroke As String
    Private m_DataMember As String
    Private m_ReportMode As ReportModeEnum
    Private m_EvaluateClassInstance As Object
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property FormulaFieldDefinitions() As Dictionary(Of String, FormulaFieldDefinition)
        Get
            If m_FormulaFieldDefinitions Is Nothing Then m_FormulaFieldDefinitions = New Dictionary(Of String, FormulaFieldDefinition)
            Return m_FormulaFieldDefinitions
        End Get
    End Property
    Private m_FormulaFieldDefinitions As Dictionary(Of String, FormulaFieldDefinition)

    Public Sub New()
        MyBase.new
        SetDefaults()
    End Sub


    ''' <summary>
    ''' Copies the layout settings from another design and makes that design this one's Parent.
    ''' ReportMode, OrderBy, EvaluateClassInstance and the formula fields are not copied, so they
    ''' keep their default or initial values.
    ''' </summary>
    Public Sub New(ByVal ReportDesign As InsightReportBase)
        MyBase.New
        SetDefaults()
        Me.Parent = ReportDesign
        TopMargin = ReportDesign.TopMargin
        BottomMargin = ReportDesign.BottomMargin
        LeftMargin = ReportDesign.LeftMargin
        RightMargin = ReportDesign.RightMargin
        Background = ReportDesign.Background
        PageBorder = ReportDesign.PageBorder
        PageBorderStroke = ReportDesign.PageBorderStroke
        DataMember = ReportDesign.DataMember
    End Sub
    ''' <summary>
    ''' Rebuilds the header, details, footer and formula fields and returns to Designer mode;
    ''' margins and OrderBy are left untouched.
    ''' </summary>
    Public Overridable Sub Clear()
        MyBase.Clear()
        SetDefaults()
    End Sub
    Public Function isSubReport() As Boolean
        If TypeOf Me Is InsightSubReport Then Return True Else Return False
    End Function
    Public Function isReport() As Boolean
        If TypeOf Me Is InsightReport Then Return True Else Return False
    End Function
    Public Function isTemplate() As Boolean
        If TypeOf Me Is InsightReportTemplate Then Return True Else Return False
    End Function
    Public Function isReportOrTemplate() As Boolean
        If TypeOf Me Is InsightReport Or TypeOf Me Is InsightReportTemplate Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Each as helper casts with CType, which throws InvalidCastException when the instance is not
    ''' of that type, so check with the matching is helper first.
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
    Public Function asReportShared() As InsightReportShared
        Return CType(Me, InsightReportShared)

    End Function

    ''' <summary>
    ''' Adds up the heights of the sub-areas that appear once on a page: page header and footer for
    ''' reports only, report header and footer, each chained band's header, footer and first detail,
    ''' and the report's first detail. The total is floored at PageHeight: sub-areas totalling 900
    ''' on an 1100 page give 1100, while 1500 gives 1500.
    ''' </summary>
    Public Function MinDesignHeight() As Integer
        Dim MinHeight As Integer = 0
        If isReport() Then
            For Each SA As SubArea In CType(Me, InsightReport).PageHeader.SubAreas
                MinHeight += SA.Height
            Next
            For Each SA As SubArea In CType(Me, InsightReport).PageFooter.SubAreas
                MinHeight += SA.Height
            Next
        End If
        For Each SA As SubArea In Me.Header.SubAreas
            MinHeight += SA.Height
        Next
        For Each SA As SubArea In Me.Footer.SubAreas
            MinHeight += SA.Height
        Next
        ' Only the first child band at each level is followed and only a band's first Details
        ' entry counts, so further sibling bands or details add no height.
        Dim B As Band
        If ChildBands.Count <> 0 Then
            B = ChildBands(0)
            While Not B Is Nothing
                For Each SA As SubArea In B.Header.SubAreas
                    MinHeight += SA.Height
                Next
                For Each SA As SubArea In B.Footer.SubAreas
                    MinHeight += SA.Height
                Next

                If B.Details.Count <> 0 Then
                    For Each SA As SubArea In B.Details(0).SubAreas
                        MinHeight += SA.Height
                    Next
                End If
                If B.ChildBands.Count <> 0 Then
                    B = B.ChildBands(0)
                Else
                    B = Nothing
                End If
            End While
        End If
        If Details.Count <> 0 Then
            Dim D As Detail = Details(0)
            For Each SA As SubArea In D.SubAreas
                MinHeight += SA.Height
            Next
        End If
        ' PageHeight goes through the subclass override, so orientation is already applied to the
        ' floor.
        If MinHeight < PageHeight Then Return PageHeight
        Return MinHeight
    End Function
    ''' <summary>
    ''' Finds the top-level design that owns this one. A template with no Parent is its own primary
    ''' report; otherwise its Parent is cast to InsightReportShared, which throws if the Parent is
    ''' of some other type.
    ''' </summary>
    Public Function PrimaryReport() As InsightReportShared
        If isReport() Then
            Return CType(Me, InsightReportShared)
        ElseIf isTemplate() Then
            If CType(Me, InsightReportTemplate).Parent Is Nothing Then
                Return CType(Me, InsightReportShared)
            End If
            Return CType(CType(Me, InsightReportTemplate).Parent, InsightReportShared)

        Else
            ' Anything that is neither report nor template is treated as a sub-report. The walk
            ' follows Parent until a report or template is found, so a chain without either ends in
            ' a NullReferenceException.
            Dim Obj As InsightReportBase = CType(Me, InsightSubReport).Parent
            While Not Obj.isReportOrTemplate
                Obj = Obj.Parent
            End While
            ' Calling PrimaryReport on the object found lets a template reached on the way resolve
            ' to its own Parent.
            Return Obj.PrimaryReport()

        End If
    End Function

    ''' <summary>
    ''' Band columns come first in chain order, each only when the band's OrderBy call returns True,
    ''' followed by the column names from OrderBy without their table names. With bands Region,
    ''' which sorts, and Branch, which does not, plus OrderBy of Name and Date, the result is
    ''' Region,Name,Date; with nothing to sort it is an empty string.
    ''' </summary>
    Public Function GetSortOrder() As String
        ' returns the summarised sort order of the bands and the report
        Dim BO As String = ""
        If ChildBands.Count <> 0 Then
            Dim B As Band = ChildBands(0)
            While Not B Is Nothing
                If B.OrderBy(EvaluateClassInstance, B.Header.DataRow) Then
                    If BO <> "" Then BO &= ","
                    BO &= B.BandDataColumn
                End If
                If B.ChildBands.Count <> 0 Then
                    B = B.ChildBands(0)
                Else
                    B = Nothing
                End If

            End While
        End If
        For Each TCP As TableColumnPair In OrderBy
            If BO <> "" Then BO &= ","
            BO &= TCP.ColumnName
        Next
        Return BO
    End Function
    ''' <summary>
    ''' The header and footer are created with this instance passed in, and the details list and
    ''' formula dictionary are replaced, so anything held in the old ones leaves the design;
    ''' Designer is the starting mode.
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

End Class
