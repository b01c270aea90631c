Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios

Partial Public Class RequestConnectionViewModel
    ''' <summary>
    ''' The lookup runs only while the property is Nothing. If the reply has no model, the
    ''' property stays Nothing and the next call asks the server again. The display name is
    ''' notified on every call.
    ''' </summary>
    Public Async Function EnsureActivityPlan_ActivityPlanLKLoadedAsync() As Task

        If Me.ActivityPlan_ActivityPlanLK Is Nothing Then
            ' There is no ConfigureAwait here, so the code after the await resumes on the
            ' captured context.
            Dim selectionListLoad As ServerLKModelReplyContext(Of LKActivityPlanModel) = Await (New ActivityPlanProxy(Me.UseMaster)).ActivityPlanLookupByIOSAsync()
            Me.ActivityPlan_ActivityPlanLK = selectionListLoad.Model
        End If

        Me.RaisePropertyChanged("ActivityPlan_ActivityPlanLK_DisplayName")

    End Function

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task

        ' The lookup is keyed on ContactID_ContactLU at the time of loading. Once loaded, a
        ' later change to ContactID_ContactLU does not reload it here.
        If Me.ContactID_ContactLK Is Nothing Then
            Dim selectionListLoad As ServerLKModelReplyContext(Of LKContactModel) = Await (New ContactProxy(Me.UseMaster)).ContactLookupByIOSAsync(Me.ContactID_ContactLU)
            Me.ContactID_ContactLK = selectionListLoad.Model
        End If

        Me.RaisePropertyChanged("ContactID_ContactLK_DisplayName")

    End Function

End Class
