''' <summary>
''' Two report layouts; Listing is 0, the default value.
''' </summary>
Public Enum ReportLayoutTypeEnum
    Listing
    Letter
End Enum
