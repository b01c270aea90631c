' Defines a sub report embedded in a parent report. It is a fixed-size segment whose width
' defaults to the parent's page width, with flags for dynamic height and for showing it when there
' is no data, and a filter expression that links its rows to the parent's data. A design-time
' instance is built from the parent alone, and a production instance is built from a design copy.
' Clone produces a copy whose details are emptied, while its header and footer are cloned back in.
Imports System.ComponentModel

Public Class InsightSubReport
  Inherits InsightReportBase

  ''' <summary>
  ''' Unlike InsightReportShared, width and height here are stored values with working setters
  ''' rather than being derived from a named page size.
  ''' </summary>
  Private m_PageWidth As Short
  Private m_PageHeight As Short
  Private m_DynamicHeight As Boolean
  Private m_DisplayIfNoData As Boolean
  Private m_LinkFilter As String

  <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("The Page Width")> _
  Public Overrides Property PageWidth() As Short
    Get
      Return m_PageWidth
    End Get
    Set(ByVal value As Short)
      m_PageWidth = value
    End Set
  End Property

  <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("The Page Height")> _
  Public Overrides Property PageHeight() As Short
    Get
      Return m_PageHeight
    End Get
    Set(ByVal value As Short)
      m_PageHeight = value
    End Set
  End Property

  <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("Dynamic Height")> _
  Public Property DynamicHeight() As Boolean
    Get
      Return m_DynamicHeight
    End Get
    Set(ByVal value As Boolean)
      m_DynamicHeight = value
    End Set
  End Property

  <Category("Design")> _
<Browsable(True)> _
<[ReadOnly](False)> _
<Description("Display the sub report even if no data")> _
  Public Property DisplayIfNoData() As Boolean
    Get
      Return m_DisplayIfNoData
    End Get
    Set(ByVal value As Boolean)
      m_DisplayIfNoData = value
    End Set
  End Property

  <Category("Data")> _
<Browsable(True)> _
<[ReadOnly](False)> _
<Description("SQL to link the subreport data to its parent data e.g SubReportDataColumnName={ParentReportDataColumn}")> _
  Public Property LinkFilter() As String
    Get
      Return m_LinkFilter
    End Get
    Set(ByVal value As String)
      m_LinkFilter = value
    End Set
  End Property


  <Browsable(False)> _
  Public Overrides ReadOnly Property isBand() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Sub New(ByVal ParentReport As InsightReportBase)
    ' Parent must be set before SetDefaults, which reads the parent's PageWidth; a Nothing parent
    ' makes that call fail.
    Me.Parent = ParentReport
    SetDefaults()
  End Sub

  Public Sub New(ByVal ParentReport As InsightReportBase, ByVal ReportDesign As InsightSubReport)
    MyBase.New(ReportDesign)
    Me.Parent = ParentReport
    ' Runs after the base copy, so every value SetDefaults assigns replaces what came from
    ' ReportDesign. The mode, name, height, link filter and display-if-no-data setting are set
    ' again afterwards.
    SetDefaults()
    Me.ReportMode = ReportModeEnum.Production
    Me.Name = ReportDesign.Name
    ' PageWidth is not copied from the design, so it keeps the parent's width set by SetDefaults.
    Me.PageHeight = ReportDesign.PageHeight
    Me.LinkFilter = ReportDesign.LinkFilter
    Me.DisplayIfNoData = ReportDesign.DisplayIfNoData

  End Sub

  ''' <summary>
  ''' With the defaults of height 50 and zero margins, this returns 50.
  ''' </summary>
  Public Overrides Function UseableHeight() As Short
    Return Me.PageHeight - Me.TopMargin - Me.BottomMargin
  End Function

  Public Overrides Function UseableWidth() As Short
    Return Me.PageWidth - Me.LeftMargin - Me.RightMargin
  End Function

  ''' <summary>
  ''' ClonedObject must be an InsightSubReport, or the DirectCast throws InvalidCastException.
  ''' </summary>
  Public Overrides Sub Clone(ByVal ClonedObject As Object)
    'Clone the SubReport and Get it to Flatten
    MyBase.Clone(ClonedObject)
    Dim InsightSubReportClonedObject As InsightSubReport = DirectCast(ClonedObject, InsightSubReport)

    'Remove Non Flatten components of the SubReport
    InsightSubReportClonedObject.Header = New Header(ClonedObject)
    InsightSubReportClonedObject.Details = New List(Of Detail)
    InsightSubReportClonedObject.Footer = New Footer(ClonedObject)
    InsightSubReportClonedObject.PageWidth = Me.PageWidth
    InsightSubReportClonedObject.PageHeight = Me.PageHeight
    InsightSubReportClonedObject.DynamicHeight = Me.DynamicHeight
    InsightSubReportClonedObject.DisplayIfNoData = Me.DisplayIfNoData
    InsightSubReportClonedObject.LinkFilter = Me.LinkFilter

    'Flatten Any Details onto the header
    InsightSubReportClonedObject.EvaluateClassInstance = Me.EvaluateClassInstance


    ' The header and footer are cloned into the new sections while Details stays empty, so no
    ' detail content is carried into the clone.
    Me.Header.Clone(InsightSubReportClonedObject.Header)
    Me.Footer.Clone(InsightSubReportClonedObject.Footer)

    InsightSubReportClonedObject = Nothing
  End Sub

  Private Sub SetDefaults()
    'Sets the Defaults Here
    Me.ReportMode = ReportModeEnum.Designer
    Me.Background = "Transparent"
    Me.PageBorder = PageBorderTypeEnum.None
    Me.PageBorderStroke = "Black"
    Me.PageHeight = 50
    ' The width is copied from the parent at this moment, so later changes to the parent's width
    ' are not picked up.
    Me.PageWidth = DirectCast(Parent, InsightReportBase).PageWidth
    Me.TopMargin = 0
    Me.BottomMargin = 0
    Me.LeftMargin = 0
    Me.RightMargin = 0
    Me.DisplayIfNoData = False
    Me.LinkFilter = ""
  End Sub
End Class
