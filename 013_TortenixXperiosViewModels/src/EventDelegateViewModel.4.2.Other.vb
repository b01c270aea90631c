Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Returns the cached reply only when attached, out of NullState, and the last fetch had no
    ''' error. Every other case fetches again, so a failed load is retried on the next call.
    ''' </summary>
    Public Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If (Attached And Not Me.ViewMode = ViewModeEnum.NullState) AndAlso Not m_GetItemReplyContext Is Nothing AndAlso m_GetItemReplyContext.HasError = False Then
            Return Task.FromResult(m_GetItemReplyContext)
        Else
            Return GetItemAsync()
        End If

    End Function

End Class
