' Contract for types that configure chart options against the raw chart control and its
' AnalysisChart wrapper, and can restore them.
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

Public Interface IChartOption

    ''' <summary>
    ''' SetToDefault is False when omitted; ChartTypeKey is a plain string whose accepted values are
    ''' left to each implementer.
    ''' </summary>
    Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False)

    Sub ResetOptions()

End Interface
