' Client for the ITortenixSMS service covering prices, purchases, queued sends, and delivery and
' reply lookups. Each method forwards to Me.Client; list replies are copied into new Lists, which
' throws ArgumentNullException if the service returns Nothing. Most methods take the customer as a
' CustomerID argument. GetSMSDeliveryNotifications and GetSMSReplies read it from the shared
' Connector.ConnectorSharedData.curConnection instead.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject

Public Class TortenixSMS
    Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixSMS)
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixSMS", ""))
    End Function

    Public Function GetSMSPrices() As dtoSMSPrices
        Dim ret As dtoSMSPrices
        ret = Me.Client.GetSMSPrices
        Return ret
    End Function

    Public Sub PurchaseSMS(ByVal CustomerID As Integer, ByVal NoOfMsgs As Integer, ByVal PONumber As String, ByVal PurchaseRef As String)
        ' PurchaseSMS returns nothing, so a failed purchase shows only as an exception from the
        ' client.
        Me.Client.PurchaseSMS(CustomerID, NoOfMsgs, PONumber, PurchaseRef)
    End Sub

    Public Function GetPurchaseLog(ByVal CustomerID As Integer) As List(Of DataObject.dtoSMSPurchaseLog)
        Return New List(Of DataObject.dtoSMSPurchaseLog)(Me.Client.GetPurchaseLog(CustomerID))
    End Function

    ''' <summary>
    ''' errorMsg is ByRef and passed straight to the client call, so the caller sees whatever the
    ''' call leaves in it alongside the Boolean. QueueMultipleSMS does the same for an array of
    ''' numbers.
    ''' </summary>
    Public Function QueueSMS(ByVal CustomerID As Integer, ByVal TelNo As String, ByVal SMSMessage As String, ByRef errorMsg As String) As Boolean
        Return Me.Client.QueueSMS(CustomerID, TelNo, SMSMessage, errorMsg)

    End Function
    Public Function QueueMultipleSMS(ByVal CustomerID As Integer, ByVal TelNo() As String, ByVal SMSMessage As String, ByRef ErrorMsg As String) As Boolean
        Return Me.Client.QueueMultiplySMS(CustomerID, TelNo, SMSMessage, ErrorMsg)
    End Function

  Public Function QueueSMSWithReplyEmail(ByVal CustomerID As Integer, ByVal LocalMessageId As Guid, ByVal TelNo As String, ByVal SMSMessage As String, ByVal ReplyEMail As String) As dtoSMSResult
    Return Me.Client.QueueSMSWithReplyEmail(CustomerID, LocalMessageId, TelNo, SMSMessage, ReplyEMail)
  End Function

  ''' <summary>
  ''' The dictionary is keyed by Guid with a String value, the same pair of types
  ''' QueueSMSWithReplyEmail takes as LocalMessageId and TelNo. Results come back as one copied
  ''' dtoSMSResult list.
  ''' </summary>
  Public Function QueueMultipleSMSWithReplyEmail(ByVal CustomerID As Integer, ByVal TelNoAndMessageIds As Generic.Dictionary(Of Guid, String), ByVal SMSMessage As String, ByVal ReplyEMail As String) As List(Of DataObject.dtoSMSResult)
    Return New List(Of DataObject.dtoSMSResult)(Me.Client.QueueMultiplySMSWithReplyEmail(CustomerID, TelNoAndMessageIds, SMSMessage, ReplyEMail))
  End Function

  Public Function GetNoOfAvalableMessages(ByVal CustomerID As Integer) As Integer
        Return Me.Client.GetNoOfAvalableMessages(CustomerID)

    End Function

    Public Function GetSMSDeliveryNotifications(ByVal FromDate As DateTime) As List(Of DataObject.dtoSMSDeliveryNotification)
        ' FromDate is passed unchanged. The customer comes from curConnection, which must be set
        ' before this and GetSMSReplies are called.
        Return New List(Of DataObject.dtoSMSDeliveryNotification)(Me.Client.GetSMSDeliveryNotifications(connector.ConnectorSharedData.curConnection.TortenixCustomerNo, FromDate))
    End Function

    Public Function GetSMSReplies(ByVal FromDate As DateTime) As List(Of DataObject.dtoSMSReply)
        Return New List(Of DataObject.dtoSMSReply)(Me.Client.GetSMSReplies(connector.ConnectorSharedData.curConnection.TortenixCustomerNo, FromDate))
    End Function

End Class
