' A pie chart view on UserControlBaseView that declares a handler for Infragistics chart slice
' clicks.
Imports System.Windows.Controls

Public Class ucPieChart
    Inherits UserControlBaseView

    Private Sub pieChart_SliceClick(sender As Object, e As Infragistics.Controls.Charts.SliceClickEventArgs)
    End Sub

End Class
