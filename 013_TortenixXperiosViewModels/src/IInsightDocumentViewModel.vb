Public Interface IInsightDocumentViewModel

    ReadOnly Property TortenixDocumentType As TortenixDocumentTypeEnum
    Property DocumentName As String
    Property ParentInsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel

    ''' <summary>
    ''' The enum is nested in the interface; qualify it as
    ''' IInsightDocumentViewModel.TortenixDocumentTypeEnum.
    ''' </summary>
    Enum TortenixDocumentTypeEnum
        Data = 0
        Pivot = 1
        Label = 2
        Report = 3
        Chart = 4
    End Enum

End Interface
