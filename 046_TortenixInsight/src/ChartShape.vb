' A chart display object built on BasicShape. The constructor marks the shape as a chart and gives
' it its own chart setting and a black border of thickness 1. CloneShape first runs the base shape
' copy and then copies the chart fields onto another ChartShape. The designer attributes on each
' property let a property grid show it, and custom editors handle the data, the settings and the
' border colour.
Option Explicit On
Imports Tortenix.Insight.Chart
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design

''' <summary>
''' A chart control class.
''' </summary>
Public Class ChartShape
    Inherits BasicShape

    ''' <summary>
    ''' Typed as Object, so it holds whatever the data editor stores, with no type check. The
    ''' constructor never sets it, so a new chart starts with Nothing here.
    ''' </summary>
    Private m_ChartData As Object
    <Category("Design"), _
    Browsable(True), _
    Description("The Chart Data"), _
    Editor(GetType(PropertyGridChartDataEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ChartData() As Object
        Get
            Return m_ChartData
        End Get
        Set(ByVal value As Object)
            m_ChartData = value
        End Set
    End Property

    Private m_ChartSetting As ChartSetting
    <Category("Design"), _
    Browsable(True), _
    Description("The Chart Settings"), _
    Editor(GetType(PropertyGridChartSettingEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ChartSetting() As ChartSetting
        Get
            Return m_ChartSetting
        End Get
        Set(ByVal value As ChartSetting)
            m_ChartSetting = value
        End Set
    End Property

    Private m_ChartBorder As Boolean
    ''' <summary>
    ''' Brushes.Black, the constructor's default, is a shared frozen WPF brush. To change the
    ''' colour, assign a new brush rather than editing the current one in place.
    ''' </summary>
    Private m_BorderStroke As System.Windows.Media.SolidColorBrush
    <CategoryAttribute("Design"), _
    BrowsableAttribute(True), _
     ReadOnlyAttribute(False), _
     DescriptionAttribute("The border colour"), _
    Editor(GetType(PropertyEditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property BorderStroke() As System.Windows.Media.SolidColorBrush
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal value As System.Windows.Media.SolidColorBrush)
            m_BorderStroke = value
        End Set
    End Property

    <CategoryAttribute("Design"), _
    BrowsableAttribute(True), _
         ReadOnlyAttribute(False), _
         DescriptionAttribute("The border style")> _
    Public Property ChartBorder() As Boolean
        Get
            Return m_ChartBorder
        End Get
        Set(ByVal value As Boolean)
            m_ChartBorder = value
        End Set
    End Property
    ''' <summary>
    ''' No range check is applied, so zero or negative values are stored as given.
    ''' </summary>
    Private m_BorderStrokeThickness As Double

    <CategoryAttribute("Design"), _
    BrowsableAttribute(True), _
         ReadOnlyAttribute(False), _
         DescriptionAttribute("The border thickness")> _
    Public Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    ''' <summary>
    ''' A chart control class
    ''' </summary>
    ''' <param name="Parent">The report element containing the chart shape</param>
    ''' <param name="Name">The unique name of the chart</param>
    Public Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
        ' This runs after the base constructor, so Chart is the ShapeType value the shape keeps,
        ' whatever the base call set.
        MyBase.ShapeType = ReportTypes.ShapeTypeEnum.Chart
        ' Each new chart gets its own ChartSetting, so charts share settings only after
        ' CloneShape.
        ChartSetting = New Chart.ChartSetting
        ChartBorder = True
        BorderStroke = System.Windows.Media.Brushes.Black
        BorderStrokeThickness = 1
    End Sub

    ''' <summary>
    ''' Clones this chart shape to the passed cloned chart shape
    ''' </summary>
    ''' <param name="ClonedShape">The object to clone to</param>
    Public Overloads Sub CloneShape(ByVal ClonedShape As ChartShape)
        ' The base copy runs first and brings over the display-object state, BottomSubArea,
        ' BottomVertOffset and ShapeType.
        MyBase.CloneShape(ClonedShape)
        ' Shares the same ChartSetting instance, so editing the setting on one chart changes the
        ' other. ChartData is shared the same way.
        ClonedShape.ChartSetting = ChartSetting
        ClonedShape.ChartData = ChartData
        ClonedShape.ChartBorder = ChartBorder
        ' The brush is copied by reference, so both charts hold the same brush object.
        ClonedShape.BorderStroke = BorderStroke
        ClonedShape.BorderStrokeThickness = BorderStrokeThickness
    End Sub
End Class
