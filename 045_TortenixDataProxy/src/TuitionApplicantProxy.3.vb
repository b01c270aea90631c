' Fetches lists of tuition applicant records, each method filtering by one related identifier
' through the GetListAsync method inherited from TortenixBaseProxy. Every method formats its Guid
' argument as a single name=value query string. It pairs that string with a route of
' TuitionApplicant/ followed by its own method name, and forwards the caller's UseMaster flag
' unchanged. The methods keep no state and can be called in any order.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

#Region "GetTuitionApplicantByTuitionApplicantAsync Methods"
    ''' <summary>
    ''' Guid is a value type, so the filter can never be Nothing, and the caller's value is sent
    ''' exactly as given.
    ''' </summary>
    Public Async Function GetTuitionApplicantByTuitionApplicantAsync(
 ByVal TuitionApplicant As Guid, Optional ByVal UseMaster As Boolean = False) _
 As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' Interpolation uses the Guid's default format of hex digit groups joined by hyphens, so
        ' the value needs no URL escaping.
        Dim uri  = $"TuitionApplicant={TuitionApplicant}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context, and the reply from GetListAsync is returned untouched.
        Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByTuitionApplicantAsync", uri, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region "GetTuitionApplicantByLeaveReasonAsync Methods"
    Public Async Function GetTuitionApplicantByLeaveReasonAsync(
 ByVal LeaveReason As Guid, Optional ByVal UseMaster As Boolean = False) _
 As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim uri  = $"LeaveReason={LeaveReason}"
        Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByLeaveReasonAsync", uri, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region "GetTuitionApplicantByServiceTypeAsync Methods"
    Public Async Function GetTuitionApplicantByServiceTypeAsync(
 ByVal ServiceType As Guid, Optional ByVal UseMaster As Boolean = False) _
 As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim uri  = $"ServiceType={ServiceType}"
        Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByServiceTypeAsync", uri, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region "GetTuitionApplicantByDebtorAsync Methods"
    Public Async Function GetTuitionApplicantByDebtorAsync(
 ByVal Debtor As Guid, Optional ByVal UseMaster As Boolean = False) _
 As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim uri  = $"Debtor={Debtor}"
        ' The route text is a literal passed verbatim, so renaming this method does not change the
        ' endpoint it calls.
        Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByDebtorAsync", uri, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region "GetTuitionApplicantByInvoiceTransIDAsync Methods"
    Public Async Function GetTuitionApplicantByInvoiceTransIDAsync(
 ByVal InvoiceTransID As Guid, Optional ByVal UseMaster As Boolean = False) _
 As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim uri  = $"InvoiceTransID={InvoiceTransID}"
        Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByInvoiceTransIDAsync", uri, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region "GetTuitionApplicantByActivityPlanAsync Methods"
    Public Async Function GetTuitionApplicantByActivityPlanAsync(
 ByVal ActivityPlan As Guid, Optional ByVal UseMaster As Boolean = False) _
 As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim uri  = $"ActivityPlan={ActivityPlan}"
        ' UseMaster is forwarded as is, and its default of False applies whenever the caller omits
        ' it.
        Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByActivityPlanAsync", uri, UseMaster).ConfigureAwait(False)
    End Function
#End Region


End Class
