' Provides two asynchronous list lookups, each passing a fixed route, an empty url and the
' caller's UseMaster flag straight to GetListAsync.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Public Class BIProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' 行业类型
    ''' </summary>
    Public Async Function BusinessTypeAsync(Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BI_BusinessTypeModel))
        ' String.Format with an empty format string returns an empty string, so this lookup adds
        ' nothing to the route.
        Dim url As String = String.Format("")
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetListAsync(Of BI_BusinessTypeModel)("BI/BusinessTypeAsync", url, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 职位类型
    ''' </summary>
    Public Async Function ContactAsync(Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BI_ContactModel))
        Dim url As String = String.Format("")
        ' Same pattern as BusinessTypeAsync; only the route and the model type differ.
        Return Await GetListAsync(Of BI_ContactModel)("BI/ContactAsync", url, UseMaster).ConfigureAwait(False)
    End Function

End Class
