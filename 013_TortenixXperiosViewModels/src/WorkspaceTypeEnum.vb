''' <summary>
''' Names the three workspace kinds, numbered 0 to 2, with Welcome as zero, the default.
''' </summary>
Public Enum WorkspaceTypeEnum As Integer
    Welcome = 0
    RunReport = 1
    Data = 2

End Enum
