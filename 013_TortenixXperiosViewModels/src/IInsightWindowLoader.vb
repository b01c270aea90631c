''' <summary>
''' Shows or closes the insight window and prints one section, chosen by index.
''' </summary>
Public Interface IInsightWindowLoader

    Sub CloseDialogWindow()
    Sub DisplayInsightWindow(InsightViewModel As Object)
    Sub Print(InsightViewModel As Object, SectionIDX As Integer)

End Interface
