Imports Azure.Storage.Blobs.Models
Imports Tortenix.Xperios.Client.My.Resources
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.System.Net.Http
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class DiaryViewModel
    Private Async Function EnsureActivityPlanYear_Loaded() As Task
        Await EnsureActivityPlanYear_ActivityPlanYearLKLoadedAsync()
    End Function


End Class
