' Carries one SMS delivery report: the server message ID, the status text and the notification
' time.
Imports System.Runtime.Serialization


<DataContract()> Public Class dtoSMSDeliveryNotification

    <DataMember()> Public Property ServerMessageID() As Long

    <DataMember()> Public Property DeliveryStatus() As String

    <DataMember()> Public Property DeliveryNotificationDate() As DateTime

End Class
