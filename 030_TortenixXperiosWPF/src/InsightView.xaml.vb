''' <summary>
''' The view of InsightViewModel; ViewLoader.GetView("InsightView") builds it for 052's winInsightPopout.
''' </summary>
Public Class InsightView
End Class
