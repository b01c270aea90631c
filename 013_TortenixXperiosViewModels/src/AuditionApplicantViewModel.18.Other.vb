Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel
   Private Async Function LoadAuditionApplicantItemsLookupAsync() As Task
      Await Me.LoadLKAuditionApplicantItemsAsync()
   End Function


End Class
