''' <summary>
''' Report stages; GenerateReport is 0 and WriteReport is 1.
''' </summary>
Public Enum ReportStageEnum
    GenerateReport
    WriteReport
End Enum
