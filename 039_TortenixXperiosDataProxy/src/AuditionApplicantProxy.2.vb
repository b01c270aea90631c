' Fetches lists of AuditionApplicantModel records from the server, each filtered by one Guid key.
' Every method follows the same path: it builds a form-style post string from the key and the
' dependants mask, then hands it to the inherited GetModelListAsync together with an endpoint
' path. The method returns whatever reply context that call produces. No state is shared between
' the methods.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form, and the mask as a plain decimal
    ''' integer. For example, a mask of 3 ends the post string with
    ''' "AuditionApplicantDependantsMask=3".
    ''' </summary>
    Public Async Function GetAuditionApplicantModelListByDiscountCodeIDAsync(DiscountCodeID As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        ' Neither value is escaped. A default Guid string holds only hex digits and hyphens, and
        ' an Integer holds only digits and a minus sign, so neither can add "&" or "=" to the post
        ' string.
        Dim PostData As String = String.Format("DiscountCodeID={0}&AuditionApplicantDependantsMask={1}", DiscountCodeID, AuditionApplicantDependantsMask)
        ' ConfigureAwait(False) lets the continuation resume off the caller's context. Nothing
        ' runs after the await, so the reply context goes back to the caller unchanged.
        Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByDiscountCodeID", PostData).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same pattern as above; only the key name and endpoint path differ.
    ''' </summary>
    Public Async Function GetAuditionApplicantModelListByInvoiceTransIDAsync(InvoiceTransID As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim PostData As String = String.Format("InvoiceTransID={0}&AuditionApplicantDependantsMask={1}", InvoiceTransID, AuditionApplicantDependantsMask)
        Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByInvoiceTransID", PostData).ConfigureAwait(False)

    End Function

    Public Async Function GetAuditionApplicantModelListByInterestSourceAsync(InterestSource As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim PostData As String = String.Format("InterestSource={0}&AuditionApplicantDependantsMask={1}", InterestSource, AuditionApplicantDependantsMask)
        Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByInterestSource", PostData).ConfigureAwait(False)

    End Function

    Public Async Function GetAuditionApplicantModelListByLeaveReasonAsync(LeaveReason As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim PostData As String = String.Format("LeaveReason={0}&AuditionApplicantDependantsMask={1}", LeaveReason, AuditionApplicantDependantsMask)
        Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByLeaveReason", PostData).ConfigureAwait(False)

    End Function

    Public Async Function GetAuditionApplicantModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim PostData As String = String.Format("AdditionalInformationForm={0}&AuditionApplicantDependantsMask={1}", AdditionalInformationForm, AuditionApplicantDependantsMask)
        Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByAdditionalInformationForm", PostData).ConfigureAwait(False)

    End Function

    Public Async Function GetAuditionApplicantModelListByPupilIDAsync(PupilID As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim PostData As String = String.Format("PupilID={0}&AuditionApplicantDependantsMask={1}", PupilID, AuditionApplicantDependantsMask)
        ' The endpoint path and the post key must both name PupilID for the filter to apply.
        Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByPupilID", PostData).ConfigureAwait(False)

    End Function

End Class
