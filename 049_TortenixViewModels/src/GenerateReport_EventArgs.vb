''' <summary>
''' Event data that carries, as a public field, the InsightDocumentData for report generation.
''' </summary>
Public Class GenerateReport_EventArgs
    Inherits EventArgs

    Public AnalysisDocumentData As InsightDocumentData

    Public Sub New(ByVal AnalysisDocumentData As InsightDocumentData)
        Me.AnalysisDocumentData = AnalysisDocumentData
    End Sub
End Class
