' Saves the edited consultation event service type through a proxy, with user hooks run before and
' after the update, then mirrors the change into a sync record. SaveDataAsync stops at the first
' step whose reply is unsuccessful and returns that reply. Only when every step succeeds does it
' clear Modified and pass the same proxy to UpdateLKDataAsync. UpdateLKDataAsync then sends either
' an update built from the view model's fields or a delete keyed by ConsultationEventServiceType.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client

Partial Public Class ConsultationEventServiceTypeViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        Dim ConsultationEventServiceTypeProxy As ConsultationEventServiceTypeProxy = Nothing

        replyContext = Await BeforeUpdateUserCodeAsync()
        ' If the before-hook fails, the proxy is never created and the server update is skipped.
        If replyContext.Success = True Then
            ConsultationEventServiceTypeProxy = New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            replyContext = Await ConsultationEventServiceTypeProxy.UpdateConsultationEventServiceTypeModelAsync(Me.ItemModel)
        End If
        If replyContext.Success = True Then
            replyContext = Await AfterUpdateUserCodeAsync()
        End If
        If replyContext.Success = True Then
            Me.Modified = False
            ' The proxy cannot be Nothing here, because reaching this line requires the update
            ' branch to have run.
            Await UpdateLKDataAsync(ConsultationEventServiceTypeProxy)
        End If

        Return replyContext
    End Function

    Public Async Function UpdateLKDataAsync(ConsultationEventServiceTypeProxy As ConsultationEventServiceTypeProxy) As Task
        ' An added or modified state takes precedence over a deleted one. If the model is in
        ' neither state, nothing is sent to sync.
        If Me.ItemModel.WasAddedOrModified() = True Then
            Dim relationModel As New ConsultationEventServiceTypeModel With {.ConsultationEventServiceType = Me.ConsultationEventServiceType, .ConsultationEvent = Me.ConsultationEvent}

            relationModel.ServiceTypeCategory = Me.ServiceTypeCategory.Value
            relationModel.ServiceType = Me.ServiceType
            relationModel.VenueID = Me.VenueID
            relationModel.ActivityID = Me.ActivityID
            relationModel.TeacherID = Me.TeacherID
            relationModel.SchoolID = Me.SchoolID
            relationModel.CentreID = Me.CentreID
            relationModel.GroupID = Me.GroupID
            relationModel.EventID = Me.EventID
            relationModel.Audition = Me.Audition
            relationModel.ExamSession = Me.ExamSession
            relationModel.Study = Me.Study
            relationModel.ActivityPlan = Me.ActivityPlan
            relationModel.Description = Me.Description

            Await ConsultationEventServiceTypeProxy.UpdateConsultationEventServiceTypeToSyncAsync(True, relationModel)
        ElseIf Me.ItemModel.WasDeleted() = True Then
            ' A delete needs only the key, so no relation model is built.
            Await ConsultationEventServiceTypeProxy.DeleteConsultationEventServiceTypeToSyncAsync(True, Me.ConsultationEventServiceType)
        End If
    End Function
End Class
