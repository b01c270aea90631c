' Fetches the SetPayProcessed model list for one teacher from the inherited GetModelListAsync,
' passing an endpoint path and a query string.
#Region "Imports"

Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy

#Region "Public - Model - Custom"

    Public Async Function SetPayProcessedAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SetPayProcessedModel))
        ' The Guid is formatted in its default hyphenated form.
        Dim place As String = String.Format("TeacherID={0}", TeacherID)
        ' ConfigureAwait(False) lets the continuation run without the captured context.
        Return Await GetModelListAsync(Of TeacherPayClaim_SetPayProcessedModel)("TeacherPayClaim/SetPayProcessed", place).ConfigureAwait(False)
    End Function

#End Region

End Class
