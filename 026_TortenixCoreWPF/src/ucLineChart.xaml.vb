' Declares the ucLineChart class with no members here, importing Infragistics chart types.
Imports Infragistics.Controls.Charts
Public Class ucLineChart
End Class
