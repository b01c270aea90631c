' Represents a sub-report inside a parent report, with its own stored width and height instead of
' a named paper size. By default it has zero margins, no border and a transparent background.
' LinkFilter holds text that ties its rows to the parent's data. Parent must be set before
' SetDefaults runs, because the default width is read from the parent. Clone copies the settings
' and the header and footer into another InsightSubReport.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media
Imports Infragistics.Win.UltraWinChart

Public Class InsightSubReport
  Inherits InsightReportBase

#Region "Variables and properties"

  Private m_PageWidth As Short
  Private m_PageHeight As Short
  Private m_DynamicHeight As Boolean
  Private m_DisplayIfNoData As Boolean
  Private m_LinkFilter As String
  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Page Width")>
  Public Overrides Property PageWidth As Short
    Get
      Return m_PageWidth
    End Get
    Set(value As Short)
      m_PageWidth = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Page Height")>
  Public Overrides Property PageHeight As Short
    Get
      Return m_PageHeight
    End Get
    Set(value As Short)
      m_PageHeight = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("Dynamic Height")>
  Public Property DynamicHeight As Boolean
    Get
      Return m_DynamicHeight
    End Get
    Set(value As Boolean)
      m_DynamicHeight = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("Display the sub report even if no data")>
  Public Property DisplayIfNoData As Boolean
    Get
      Return m_DisplayIfNoData
    End Get
    Set(value As Boolean)
      m_DisplayIfNoData = value
    End Set
  End Property

  <Category("Data")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("SQL to link the subreport data to its parent data e.g SubReportDataColumnName={ParentReportDataColumn}")>
  Public Property LinkFilter As String
    Get
      Return m_LinkFilter
    End Get
    Set(value As String)
      m_LinkFilter = value
    End Set
  End Property
#End Region

#Region "Constructors"

  Public Sub New(ParentReport As InsightReportBase)
    ' SetDefaults casts Parent and reads its PageWidth, so this assignment must come first; a
    ' Nothing parent fails there.
    Parent = ParentReport
    SetDefaults()
  End Sub

  ''' <summary>
  ''' Only the name, height, link filter and no-data flag are copied from the design here. The width
  ''' stays at the parent's width set by SetDefaults, and DynamicHeight is not copied.
  ''' </summary>
  Public Sub New(ByVal ParentReport As InsightReportBase, ByVal ReportDesign As InsightSubReport)

    MyBase.New(ReportDesign)

    ' Default the properties
    Parent = ParentReport
    SetDefaults()
    ReportMode = ReportTypes.ReportModeEnum.Production

    ' Load up the header
    Name = ReportDesign.Name
    PageHeight = ReportDesign.PageHeight
    LinkFilter = ReportDesign.LinkFilter
    DisplayIfNoData = ReportDesign.DisplayIfNoData

  End Sub

#End Region

#Region "Public routines"

  ''' <summary>
  ''' With the default zero margins the usable height equals PageHeight, for example 50.
  ''' </summary>
  Public Overrides Function UseableHeight() As Short
    Return PageHeight - TopMargin - BottomMargin
  End Function


  Public Overrides Function UseableWidth() As Short
    Return PageWidth - LeftMargin - RightMargin
  End Function

  ''' <summary>
  ''' ClonedObject must be an InsightSubReport, or the CType fails. The target's header, details
  ''' list and footer are replaced with new objects bound to the target, and this report's header
  ''' and footer are then cloned into them. No details are copied here.
  ''' </summary>
  Public Overrides Sub Clone(ClonedObject As Object)
    ' Clone the base items first
    MyBase.Clone(ClonedObject)

    ' Then clone subclassed objects
    With CType(ClonedObject, InsightSubReport)
      .Header = New Header(ClonedObject)
      .Details = New List(Of Detail)
      .Footer = New Footer(ClonedObject)
      .PageWidth = Me.PageWidth
      .PageHeight = Me.PageHeight
      .DynamicHeight = Me.DynamicHeight
      .DisplayIfNoData = Me.DisplayIfNoData
      .LinkFilter = Me.LinkFilter
      .EvaluateClassInstance = Me.EvaluateClassInstance

      ' Then clone subclassed objects
      Me.Header.Clone(.Header)
      Me.Footer.Clone(.Footer)

    End With
  End Sub

#End Region

#Region "Private routines"

  Private Sub SetDefaults()
    ' Set the default design mode
    ReportMode = ReportTypes.ReportModeEnum.Designer
    ' Default the report appearance
    Background = Brushes.Transparent
    PageBorder = ReportTypes.PageBorderTypeEnum.None
    PageBorderStroke = Brushes.Black
    PageHeight = 50
    ' The sub-report starts as wide as its parent; a parent in landscape therefore gives the
    ' parent's landscape width.
    PageWidth = CType(Parent, InsightReportBase).PageWidth
    TopMargin = 0
    BottomMargin = 0
    LeftMargin = 0
    RightMargin = 0
    DisplayIfNoData = False
    LinkFilter = ""
  End Sub

#End Region

End Class
