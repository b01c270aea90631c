''' <summary>
''' One row of the SMS log as the SMS management grid shows it, filled by SMSLog.GetSMSLog from
''' the stored tblSMSLog rows.
''' </summary>
Public Class ddSMSLog
    Public Property MessageID As Guid
    Public Property SentDateTime As Date
    Public Property TelNo As String
    Public Property Message As String
    Public Property UserID As Guid
    Public Property ContactID As Nullable(Of Guid)
    Public Property SentTo As String
    Public Property SentBy As String
    Public Property SentStatus As Boolean
    Public Property DeliveryNotificationDate As Nullable(Of Date)
    Public Property DeliveryStatus As String
End Class
