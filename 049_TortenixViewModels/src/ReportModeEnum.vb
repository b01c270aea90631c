''' <summary>
''' Report modes; Designer is 0, so an unset value means Designer.
''' </summary>
Public Enum ReportModeEnum
    Designer
    Production
End Enum
