' Holds the size, border and chart-setting values for a chart render object, along with a list of
' sample rows that a chart can bind to. The DataContext getter builds a BindingList of five fixed
' month/value rows the first time it is read. Later reads return that same list, so changes made
' to it are kept. ChartdataObject is the row type: an x-axis label with one or two decimal series
' values.
Imports System.ComponentModel

Public Class InsightRenderChart
    Inherits InsightRenderObject

    Public Property ChartSetting() As Chart.ChartSetting
        Get
            Return m_ChartSetting
        End Get
        Set(ByVal value As Chart.ChartSetting)
            m_ChartSetting = value
        End Set
    End Property

    Protected Friend Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal value As Short)
            m_Height = value
        End Set
    End Property

    Protected Friend Property Width() As Short
        Get
            Return m_Width
        End Get
        Set(ByVal value As Short)
            m_Width = value
        End Set
    End Property

    Protected Friend Property ChartBorder() As Boolean
        Get
            Return m_ChartBorder
        End Get
        Set(ByVal value As Boolean)
            m_ChartBorder = value
        End Set
    End Property



    Protected Friend Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    Private m_ChartSetting As Chart.ChartSetting
    Private m_ChartBorder As Boolean
    Private m_BorderStroke As System.Windows.Media.SolidColorBrush
    Private m_BorderStrokeThickness As Double

    Private m_Height As Short
    Private m_Width As Short

    Protected Friend ReadOnly Property DataContext As BindingList(Of ChartdataObject)
        Get
            ' The list is created only on the first read, so every caller shares one instance and
            ' no read rebuilds it.
            If m_DataContext Is Nothing Then
                m_DataContext = New BindingList(Of ChartdataObject)
                ' Only yAxis is filled in here, through the two-argument constructor, so y1Axis is
                ' 0 for all five rows.
                m_DataContext.Add(New ChartdataObject("Apr", 20))
                m_DataContext.Add(New ChartdataObject("May", 36))
                m_DataContext.Add(New ChartdataObject("Jun", 89))
                m_DataContext.Add(New ChartdataObject("Jul", 270))
                m_DataContext.Add(New ChartdataObject("Aug", 140))
            End If

            Return m_DataContext
        End Get
    End Property

    Private m_DataContext As BindingList(Of ChartdataObject)
End Class

Public Class ChartdataObject

    ''' <summary>
    ''' This constructor is for rows with a single series.
    ''' </summary>
    Public Sub New(xAxis As String, yAxis As Decimal)
        Me.xAxis = xAxis
        Me.yAxis = yAxis
        ' Assigning Nothing to a Decimal stores its default value, so y1Axis becomes 0, not an
        ' empty value.
        Me.y1Axis = Nothing
    End Sub

    ''' <summary>
    ''' This constructor is for rows that carry a second series in y1Axis.
    ''' </summary>
    Public Sub New(xAxis As String, yAxis As Decimal, y1Axis As Decimal)
        Me.xAxis = xAxis
        Me.yAxis = yAxis
        Me.y1Axis = y1Axis
    End Sub

    Public Property xAxis As String
    Public Property yAxis As Decimal
    Public Property y1Axis As Decimal
End Class
