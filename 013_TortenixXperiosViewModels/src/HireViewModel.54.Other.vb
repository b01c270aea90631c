Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ILKActivityRateViewModel.ActivityRateEnum
Imports Tortenix.Xperios.ViewModels.ILookupFilter

' Lines of another version moved out of HireViewModel.54.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    Public Overrides Async Function GetPupilActivityAsync() As Task(Of ServerReplyContext)
        Return Await GetXperiosPupilActivityAsync()
    End Function


End Class
