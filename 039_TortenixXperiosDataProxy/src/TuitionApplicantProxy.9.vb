' Builds list queries against the TuitionApplicant server routes, one method per filter field,
' each taking a single Guid. Every method formats its Guid into a "Name=value" parameter string,
' passes it with a fixed route to GetModelListAsync, and returns that call's awaited reply
' unchanged. The methods share no state and can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

''' <summary>
''' Fetches applicants by Debtor. The methods below follow the same pattern with only the filter
''' name and route changed.
''' </summary>
Public Async Function GetTuitionApplicantModelListByDebtorAsync(ByVal Debtor As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
' String.Format writes a Guid in its default hyphenated form, which holds only hex digits and
' hyphens, so the value needs no escaping before it is sent as a parameter.
Parameters = String.Format("Debtor={0}",Debtor)
' ConfigureAwait(False) lets the continuation run off the caller's synchronization context, and
' nothing after the await depends on that context.
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByDebtor", Parameters).ConfigureAwait(False)
End Function

Public Async Function GetTuitionApplicantModelListByDiscountCodeIDAsync(ByVal DiscountCodeID As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
Parameters = String.Format("DiscountCodeID={0}",DiscountCodeID)
' The route and the key are literal strings, so renaming the method or its argument changes
' neither of them.
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByDiscountCodeID", Parameters).ConfigureAwait(False)
End Function

Public Async Function GetTuitionApplicantModelListByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
' The key is sent exactly as spelled here, including its case and the digit.
Parameters = String.Format("Term1InvoiceLineID={0}",Term1InvoiceLineID)
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByTerm1InvoiceLineID", Parameters).ConfigureAwait(False)
End Function

Public Async Function GetTuitionApplicantModelListByGenderAsync(ByVal Gender As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
' Gender is typed as a Guid, so this filter sends an identifier, not a text or numeric code.
Parameters = String.Format("Gender={0}",Gender)
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByGender", Parameters).ConfigureAwait(False)
End Function

Public Async Function GetTuitionApplicantModelListByHireIDAsync(ByVal HireID As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
Parameters = String.Format("HireID={0}",HireID)
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByHireID", Parameters).ConfigureAwait(False)
End Function

Public Async Function GetTuitionApplicantModelListByInterestSourceAsync(ByVal InterestSource As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
Parameters = String.Format("InterestSource={0}",InterestSource)
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByInterestSource", Parameters).ConfigureAwait(False)
End Function

Public Async Function GetTuitionApplicantModelListByLeaveReasonAsync(ByVal LeaveReason As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
Dim Parameters As String
' As in every method here, a failure inside GetModelListAsync surfaces through the awaited call,
' because nothing in this file catches it.
Parameters = String.Format("LeaveReason={0}",LeaveReason)
Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByLeaveReason", Parameters).ConfigureAwait(False)
End Function
End Class
