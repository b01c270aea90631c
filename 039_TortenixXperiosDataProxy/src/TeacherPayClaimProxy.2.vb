' Reads lists of teacher pay claims from the server, filtered by pay scale, task result, teacher,
' contract, processing date, or teacher plus processing date. Each method turns its filter values
' into a query string and passes it, with a route named after the method, to the inherited
' GetModelListAsync. The server reply is returned unchanged. None of the methods depend on shared
' state or on being called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy

#Region " type specific "

#Region " GetTeacherPayClaimModelListBy? "

    ''' <summary>
    ''' Awaits with ConfigureAwait(False), so the rest of the method does not have to resume on the
    ''' caller's synchronization context; every method in this file does the same.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelListByPayScaleAsync(PayScale As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        ' Interpolating a Guid uses its default format: 32 hex digits in five hyphen-separated
        ' groups, so the value is never empty.
        Dim queryString = $"PayScale={PayScale}"

        Dim serverReply = Await GetModelListAsync(Of TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByPayScale",
                                                                           queryString).ConfigureAwait(False)
        Return serverReply
    End Function

    ''' <summary>
    ''' Same shape as the pay-scale lookup; only the key name and route differ.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelListByTaskResultAsync(TaskResult As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        Dim queryString = $"TaskResult={TaskResult}"

        Dim serverReply = Await GetModelListAsync(Of TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByTaskResult",
                                                                           queryString).ConfigureAwait(False)
        Return serverReply
    End Function

    Public Async Function GetTeacherPayClaimModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        Dim queryString = $"TeacherID={TeacherID}"

        Dim serverReply = Await GetModelListAsync(Of TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByTeacherID",
                                                                           queryString).ConfigureAwait(False)
        Return serverReply
    End Function

    ''' <summary>
    ''' Same shape again, keyed on the contract Guid.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelListByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        Dim queryString = $"TeacherContract={TeacherContract}"

        Dim serverReply = Await GetModelListAsync(Of TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByTeacherContract",
                                                                           queryString).ConfigureAwait(False)
        Return serverReply
    End Function

    Public Async Function GetTeacherPayClaimModelListByPayClaimProcessedAsync(PayClaimProcessed As DateTime?) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        ' A null date still sends the key, with an empty value. The separators are quoted so the
        ' culture's date and time separators cannot replace them. Milliseconds are always three
        ' digits. The value is converted to UTC before the literal Z is added.
        Dim queryString = $"PayClaimProcessed={If(Not PayClaimProcessed.HasValue, "", PayClaimProcessed.Value.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))}"

        ' The route name matches the method name, with the "Async" suffix dropped.
        Dim serverReply = Await GetModelListAsync(Of TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByPayClaimProcessed",
                                                                           queryString).ConfigureAwait(False)
        Return serverReply
    End Function

    Public Async Function GetTeacherPayClaimModelListByTeacherIDPayClaimProcessedAsync(TeacherID As Guid, PayClaimProcessed As DateTime?) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        ' Joins two key=value pairs with "&". The date uses the same UTC format as the single-date
        ' lookup, so a local 14:30:05.2 at UTC+2 is sent as "12:30:05.200Z". A null date still
        ' sends TeacherID, followed by an empty PayClaimProcessed value.
        Dim queryString = $"TeacherID={TeacherID}&PayClaimProcessed={If(Not PayClaimProcessed.HasValue, "", PayClaimProcessed.Value.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))}"

        Dim serverReply = Await GetModelListAsync(Of TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByTeacherIDPayClaimProcessed",
                                                                           queryString).ConfigureAwait(False)
        Return serverReply
    End Function
#End Region


#End Region

End Class
