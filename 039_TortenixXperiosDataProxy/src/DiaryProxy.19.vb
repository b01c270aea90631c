Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectDiaryForExportAsync(Owner As System.Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectDiaryForExportModel))
        ' Guid formats as 32 hyphenated hex digits without braces.
        Dim Parms As String = String.Format("Owner={0}", Owner)
        ' ConfigureAwait(False) avoids resuming on the caller's synchronization context.
        Return Await GetModelListAsync(Of Diary_SelectDiaryForExportModel)("Diary/SelectDiaryForExport", Parms).ConfigureAwait(False)
    End Function

End Class
