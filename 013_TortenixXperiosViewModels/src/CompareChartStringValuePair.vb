' Holds a category label and the list of chart string-value pairs belonging to it.
Imports System.ComponentModel

Public Class CompareChartStringValuePair
	Public Property Category As String
	Public Property Collection As List(Of ChartStringValuePair)
End Class
