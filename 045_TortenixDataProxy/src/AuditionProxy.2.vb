' Six query methods each fetch a list of AuditionModel records filtered by one Guid key. Each
' method builds a query string that pairs the key with AuditionDependantsMask. It passes that
' string, together with a fixed endpoint path and UseMaster, to GetListAsync and returns its reply
' unchanged. The methods share no state and need no call order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' 根据活动段落查询试演
    ''' </summary>
    Public Async Function GetAuditionByActivitySectionAsync(ActivitySection As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        ' String.Format writes the Guid in its hyphenated form and the mask as decimal digits, so
        ' neither needs URL escaping. For example, a mask of 5 ends the string with
        ' "&AuditionDependantsMask=5".
        Dim Arguments As String = String.Format("ActivitySection={0}&AuditionDependantsMask={1}", ActivitySection, AuditionDependantsMask)
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context. UseMaster is passed through as given, defaulting to False.
        Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByActivitySectionAsync", Arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据帐目查询试演
    ''' </summary>
    Public Async Function GetAuditionByLedgerCodeAsync(LedgerCode As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        ' The parameter name before "=" must match what the endpoint expects; it mirrors the
        ' method's own key.
        Dim Arguments As String = String.Format("LedgerCode={0}&AuditionDependantsMask={1}", LedgerCode, AuditionDependantsMask)
        ' The endpoint path repeats the method name, as in every method here.
        Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByLedgerCodeAsync", Arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据附加信息表查询试演
    ''' </summary>
    Public Async Function GetAuditionByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        ' Same shape as the other queries; only the key name differs.
        Dim Arguments As String = String.Format("AdditionalInformationForm={0}&AuditionDependantsMask={1}", AdditionalInformationForm, AuditionDependantsMask)
        Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByAdditionalInformationFormAsync", Arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据试演结果表查询试演
    ''' </summary>
    Public Async Function GetAuditionByAuditionResultFormAsync(AuditionResultForm As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        ' The mask travels unchanged, so each caller chooses which dependants come back.
        Dim Arguments As String = String.Format("AuditionResultForm={0}&AuditionDependantsMask={1}", AuditionResultForm, AuditionDependantsMask)
        Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByAuditionResultFormAsync", Arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据服务类型查询试演
    ''' </summary>
    Public Async Function GetAuditionByServiceTypeAsync(ServiceType As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        ' A Guid cannot be Nothing, so the key is always present in the string.
        Dim Arguments As String = String.Format("ServiceType={0}&AuditionDependantsMask={1}", ServiceType, AuditionDependantsMask)
        Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByServiceTypeAsync", Arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据增值税编码查询试演
    ''' </summary>
    Public Async Function GetAuditionByVATCodeAsync(VATCode As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        ' The mask is formatted as a signed decimal, so a negative mask is sent with a leading
        ' minus sign.
        Dim Arguments As String = String.Format("VATCode={0}&AuditionDependantsMask={1}", VATCode, AuditionDependantsMask)
        Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByVATCodeAsync", Arguments, UseMaster).ConfigureAwait(False)
    End Function

End Class
