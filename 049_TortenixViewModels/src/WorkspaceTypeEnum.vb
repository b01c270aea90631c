''' <summary>
''' Workspace kinds; Welcome is 0, so it is the default value.
''' </summary>
Public Enum WorkspaceTypeEnum
    Welcome
    RunReport
    Data
End Enum
