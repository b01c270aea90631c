' Each log read first pulls delivery notices newer than the latest one the service holds from the
' TortenixSMS proxy and writes them to the service, then maps the stored rows to ddSMSLog.
' SyncNewSMSReplies uses the same latest-timestamp step for replies. GetSMSLog(Guid, Date, Date)
' and LogSMS open a second SMSLog on the same ConnectionKey and build an UpdateContext from
' CurrenttblUser. The other methods call Client directly.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject

''' <summary>
''' WCF client for the SMS log service. It also pulls replies and delivery notices from the
''' TortenixSMS proxy and writes them to the service.
''' </summary>
Public Class SMSLog
    Inherits DashboardWCFClientBase(Of IDataAccess.ISMSLog)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("SMSLog", "Dashboard"))
    End Function
    ''' <summary>
    ''' UserContactID goes into the UserID slot of the four-argument overload on a fresh client, so
    ''' this call also triggers the delivery-notice sync.
    ''' </summary>
    Public Function GetSMSLog(ByVal UserContactID As Guid, ByVal Fromdate As Date, ByVal Todate As Date) As List(Of ddSMSLog)
        Dim UpdateContext As New UpdateContext(CurrenttblUser.UserID, "")

        Using logClient As New SMSLog(Me.ConnectionKey)
            Return logClient.GetSMSLog(UpdateContext, UserContactID, Fromdate, Todate)
        End Using

    End Function

    ''' <summary>
    ''' Each send result becomes one row marked "W" with the local time of logging. The whole batch
    ''' goes to the service in one call, which accepts each row's changes afterwards.
    ''' </summary>
    Public Sub LogSMS(SendResults As List(Of dtoSMSResult), ByVal SMSMessage As String)
        Dim Logs As New List(Of tblSMSLog)
        For Each result In SendResults
            Dim tbllog As New tblSMSLog
            tbllog.ContactID = result.OriginatingContactID
            tbllog.DeliveryStatus = "W"
            tbllog.Message = SMSMessage
            tbllog.MessageID = result.LocalMessageID
            tbllog.SendErrorMessage = result.ErrorMessage
            tbllog.SentDateTime = Now()
            tbllog.SentStatus = result.Success
            tbllog.ServerMessageId = result.ServerMessageID
            tbllog.UserID = CurrenttblUser.UserID
            tbllog.TelNo = result.TelNo
            Logs.Add(tbllog)
        Next

        Dim UpdateContext As New UpdateContext(CurrenttblUser.UserID, "")

        Using logClient As New SMSLog(Me.ConnectionKey)
            logClient.UpdateSMSLog(UpdateContext, Logs)

        End Using
    End Sub

    Public Function GetLatestSMSReplies(NumberOfResults As Integer) As List(Of tblSMSReply)

        Return New List(Of tblSMSReply)(Client.GetLatestSMSReplies(Me.ConnectionKey, NumberOfResults))

    End Function

    Public Function GetNewSMSReplies(UpdateContext As UpdateContext, ByVal UserId As System.Guid) As List(Of tblSMSReply)

        Return New List(Of tblSMSReply)(Client.GetNewSMSReplies(Me.ConnectionKey, UpdateContext, UserId))

    End Function

    Public Sub SyncNewSMSReplies(UpdateContext As UpdateContext)
        Dim CloudSmsReplies As New List(Of dtoSMSReply)
        ' The latest reply time already stored is passed to the proxy, so only replies from that
        ' point on are fetched.
        Dim LatestReplyDateTime As Date = Client.GetLatestSMSReplyDateTime(Me.ConnectionKey)

        Using smsClient As New Tortenix.Manager.DataProxy.TortenixSMS

            CloudSmsReplies = smsClient.GetSMSReplies(LatestReplyDateTime)

        End Using

        ' When the proxy returns nothing, the service is not called.
        If CloudSmsReplies.Count = 0 Then
            Return
        End If

        Client.UpdateSMSReplies(ConnectionKey, UpdateContext, CloudSmsReplies)

    End Sub
    Public Function GetSMSLog(UpdateContext As UpdateContext, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of ddSMSLog)
        ' Passes Guid.Empty as the user.
        Return GetSMSLog(UpdateContext, Guid.Empty, FromDate, ToDate)
    End Function
    Public Function GetSMSLog(ByVal UpdateContext As UpdateContext, ByVal UserID As Guid, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of ddSMSLog)
        ' Runs before the read, so the returned delivery statuses include notices fetched by this
        ' call.
        SyncNewDeliveryNotifications(UpdateContext)
        Dim DBSMSLogs As New List(Of tblSMSLog)
        DBSMSLogs = New List(Of tblSMSLog)(Client.GetSMSLog(ConnectionKey, UserID, FromDate, ToDate))
        Dim SMSLogs As New List(Of ddSMSLog)
        ' Copies ten fields. MessageID, ServerMessageId and SendErrorMessage are not carried into
        ' ddSMSLog.
        For Each item In DBSMSLogs
            Dim SMSLog As New ddSMSLog
            SMSLog.ContactID = item.ContactID
            SMSLog.DeliveryNotificationDate = item.DeliveryNotificationDate
            SMSLog.DeliveryStatus = item.DeliveryStatus
            SMSLog.Message = item.Message
            SMSLog.SentBy = item.SentBy
            SMSLog.SentTo = item.SentTo
            SMSLog.SentDateTime = item.SentDateTime
            SMSLog.SentStatus = item.SentStatus
            SMSLog.TelNo = item.TelNo
            SMSLog.UserID = item.UserID
            SMSLogs.Add(SMSLog)
        Next
        Return SMSLogs
    End Function

    Public Sub UpdateSMSLog(UpdateContext As UpdateContext, tblSMSLogs As List(Of tblSMSLog))
        Client.UpdateSMSLog(ConnectionKey, UpdateContext, tblSMSLogs)
        ' Changes are accepted only after the service call returns. If it throws, the rows keep
        ' their pending changes.
        For Each log In tblSMSLogs
            log.AcceptAllChanges()
        Next
    End Sub

    Public Function GetSyncLease(MachineId As String) As Boolean
        Try
            Return Client.GetSyncLease(ConnectionKey, MachineId)
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function GetLatestSMSDeliveryNotificationDateTime(ConnectionKey As ConnectionContext) As Date
        Return Client.GetLatestSMSDeliveryNotificationDateTime(Me.ConnectionKey)
    End Function

    Private Sub SyncNewDeliveryNotifications(UpdateContext As UpdateContext)
        Dim CloudDeliveryNotifications As New List(Of dtoSMSDeliveryNotification)
        Dim LatestDeliveryNotification As Date = GetLatestSMSDeliveryNotificationDateTime(ConnectionKey)

        Using smsClient As New Tortenix.Manager.DataProxy.TortenixSMS

            CloudDeliveryNotifications = smsClient.GetSMSDeliveryNotifications(LatestDeliveryNotification)

        End Using

        ' Unlike the reply sync, this writes to the service even when the proxy returned no
        ' notifications.
        Client.UpdateSMSLogDeliveryNotifications(ConnectionKey, UpdateContext, CloudDeliveryNotifications)

    End Sub

End Class
