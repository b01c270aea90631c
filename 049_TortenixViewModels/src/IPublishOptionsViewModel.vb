''' <summary>
''' Three publishing enumerations; PublishMethodEnum starts at 1, so its default value 0 names no
''' member, while the other two start at 0.
''' </summary>
Public Enum PublishMethodEnum
    Print = 1
    Email = 2
End Enum

Public Enum PublishStatusEnum
    NotPublished
    Publishing
    PublishedEmail
    PublishedPortal
    PublishedPrint
End Enum

Public Enum PortalPublishNotificationMethodEnum
    None
    Email
    EmailandSMS
End Enum
