' Opens, closes and prints an insight window for a given view model.
Partial Public Interface IInsightWindowLoader
  Sub CloseDialogWindow()
  Sub DisplayInsightWindow(ByVal InsightViewModel As Object)
  Sub Print(ByVal InsightViewModel As Object, ByVal SectionIDX As Integer)
End Interface
