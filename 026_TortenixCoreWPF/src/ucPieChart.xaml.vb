' Defines a pie chart slice-click handler with an empty body, so a click runs nothing here.
Imports Infragistics.Controls.Charts

Public Class ucPieChart
    Private Sub pieChart_SliceClick(sender As Object, e As SliceClickEventArgs)

    End Sub
End Class
