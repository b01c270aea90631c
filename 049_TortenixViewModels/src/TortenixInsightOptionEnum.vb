''' <summary>
''' Insight output options: None at 0, then seven actions numbered 1 to 7.
''' </summary>
Public Enum TortenixInsightOptionEnum
    None
    Email
    Write
    SMS
    Label
    Report
    MailMerge
    CreateDocument
End Enum
