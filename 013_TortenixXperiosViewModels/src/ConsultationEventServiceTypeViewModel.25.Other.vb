Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel
    Public Async Function EnsureActivityPlan_ActivityPlanLKLoadedAsync() As Task
        ' Returns only after CurrentModel has produced the activity plan lookup context.
        Dim actCtx = Await CurrentModel.GetLKContextAsync(Of LKActivityPlanModel)
    End Function

    ''' <summary>
    ''' Wraps the public Ensure method so plans finish loading before the event is edited.
    ''' </summary>
    Private Async Function LoadActivityPlanLKsAsync() As Task
        Await EnsureActivityPlan_ActivityPlanLKLoadedAsync()
    End Function

End Class
