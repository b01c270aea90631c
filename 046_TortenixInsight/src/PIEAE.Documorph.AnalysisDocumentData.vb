''' <summary>
''' Event arguments that carry one AnalysisDocumentData, which the constructor stores in a public
''' field for handlers to read.
''' </summary>
Public Class GenerateReport_EventArgs : Inherits EventArgs
    Public Sub New(ByVal AnalysisDocumentData As AnalysisDocumentData)
        Me.AnalysisDocumentData = AnalysisDocumentData
    End Sub
    Public AnalysisDocumentData As AnalysisDocumentData
End Class
