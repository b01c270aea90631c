Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLARequestChangeViewModel
    Public Async Function EnsureActivityPlan_ActivityPlanLKLoadedAsync() As Task

        Dim ActivityPlanData As ServerLKModelReplyContext(Of LKActivityPlanModel) = Await Me.ActivityPlansForSchoolLKAsync(Me.SchoolID)

    End Function

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task

        Dim ContactIDData As ServerLKModelReplyContext(Of LKContactModel) = Await Me.ContactsForSchoolLKAsync(Me.SchoolID)

    End Function

    Public Async Function EnsureSchoolID_SchoolLKLoadedAsync() As Task

        Dim SchoolIDData As ServerLKModelReplyContext(Of LKSchoolModel) = Await Me.UsersCurrentSchoolsLKAsync()

    End Function

End Class
