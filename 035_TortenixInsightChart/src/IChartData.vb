' Contract for types that feed data into a chart, given the chart, a grid and a DataView to work
' from.
Imports System.Windows.Forms
Imports System.Data.SqlClient

Imports Infragistics.UltraChart
Imports Infragistics.UltraChart.Data
Imports Infragistics.UltraChart.Shared
Imports Infragistics.UltraChart.Events
Imports Infragistics.UltraChart.Resources
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinGrid


Public Interface IChartData

    Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal GridExample As UltraGrid, ByVal DataView As DataView)
    ''' <summary>
    ''' Takes the wrapper rather than the raw chart, so an implementer can reach both ChartControl
    ''' and the shared Columns list.
    ''' </summary>
    Sub BindChartData(ByVal AnalysisChart As AnalysisChart)

End Interface
