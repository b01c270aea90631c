' Wraps a designer-created chart, exposing it as ChartControl alongside a mutable list of
' DataColumn objects shared with its callers.
Imports System.Data

Public Class AnalysisChart

#Region "变量"

    Private m_Columns As New List(Of DataColumn)


#End Region

#Region "属性"

    Public ReadOnly Property Columns() As List(Of DataColumn)
        Get
            Return m_Columns
        End Get
    End Property

    Public ReadOnly Property ChartControl() As Infragistics.Win.UltraWinChart.UltraChart
        Get
            Return Me.Chart
        End Get
    End Property

#End Region

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ChartControl.PrintDocument.DefaultPageSettings.Landscape = True

    End Sub

End Class
