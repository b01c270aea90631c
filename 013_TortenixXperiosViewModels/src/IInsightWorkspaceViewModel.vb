''' <summary>
''' Gives an insight workspace a settable title and a workspace type.
''' </summary>
Public Interface IInsightWorkspaceViewModel

    Property Title As String
    Property WorkspaceType As WorkspaceTypeEnum

End Interface
