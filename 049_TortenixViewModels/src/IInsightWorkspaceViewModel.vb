''' <summary>
''' Workspace contract holding its Insight view model, title and workspace type.
''' </summary>
Public Interface IInsightWorkspaceViewModel

	Property vmInsight As InsightViewModel
	Property Title As String
	Property WorkspaceType As WorkspaceTypeEnum

End Interface
