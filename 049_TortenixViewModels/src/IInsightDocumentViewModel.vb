''' <summary>
''' Insight document contract: a fixed document kind (data, label, report or chart), editable names
''' and the owning collection.
''' </summary>
Public Interface IInsightDocumentViewModel

	Enum TortenixDocumentTypeEnum
		Data
		Label
		Report
		Chart
	End Enum

	ReadOnly Property TortenixDocumentType As TortenixDocumentTypeEnum
	Property DocumentName As String
	Property DesignFileName As String
	Property InsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel
End Interface
