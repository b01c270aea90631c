Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Retrieves a collection of AuditionApplicantModel for a given VATCode
    ''' </summary>
    ''' <param name="VATCode">The VAT Code to be used to find the AuditionApplicantModel</param>
    ''' <returns>
    ''' A collection of Applicants that satisfy the criteria whose VAT Code matches the parameter VATCode
    ''' </returns>
    ''' <param name="AuditionApplicantDependantsMask">
    ''' AuditionApplicantDependantsMask determines whether additional properties of the 
    ''' AuditionApplicantModel, specifically specified by the Mask, must be filled.
    ''' </param>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionApplicantByVATCodeAsync(VATCode As Guid, ByVal AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' Guid values print in the default hyphenated form, made of hex digits and dashes, so this
        ' query needs no URL encoding. The mask goes as plain decimal text, so a mask of 3 gives
        ' "&AuditionApplicantDependantsMask=3".
        Dim urlParameters = String.Format("VATCode={0}&AuditionApplicantDependantsMask={1}", VATCode, AuditionApplicantDependantsMask)
        ' ConfigureAwait(False) means the continuation does not resume on the caller's
        ' synchronization context. A caller that blocks on this task from a UI thread therefore
        ' does not deadlock.
        Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByVATCodeAsync", urlParameters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Retrieves a collection of AuditionApplicantModel for a given DiscountCodeID
    ''' </summary>
    ''' <param name="DiscountCodeID">The DiscountCodeID to be used to find the AuditionApplicantModel</param>
    ''' <returns>
    ''' A collection of Applicants that satisfy the criteria whose DiscountCodeID matches the parameter DiscountCodeID
    ''' </returns>
    ''' <param name="AuditionApplicantDependantsMask">
    ''' AuditionApplicantDependantsMask determines whether additional properties of the 
    ''' AuditionApplicantModel, specifically specified by the Mask, must be filled.
    ''' </param>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionApplicantByDiscountCodeIDAsync(DiscountCodeID As Guid, ByVal AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' The query key is the literal text before "=", not the .NET parameter name. Renaming
        ' DiscountCodeID in the signature leaves the request unchanged.
        Dim urlParameters = String.Format("DiscountCodeID={0}&AuditionApplicantDependantsMask={1}", DiscountCodeID, AuditionApplicantDependantsMask)
        ' UseMaster is passed through untouched. Callers that omit it always send False.
        Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByDiscountCodeIDAsync", urlParameters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Retrieves a collection of AuditionApplicantModel for a given Bursary1
    ''' </summary>
    ''' <param name="Bursary1">The Bursary1 to be used to find the AuditionApplicantModel</param>
    ''' <returns>
    ''' A collection of Applicants that satisfy the criteria whose Bursary1 matches the parameter Bursary1
    ''' </returns>
    ''' <param name="AuditionApplicantDependantsMask">
    ''' AuditionApplicantDependantsMask determines whether additional properties of the 
    ''' AuditionApplicantModel, specifically specified by the Mask, must be filled.
    ''' </param>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionApplicantByBursary1Async(Bursary1 As Guid, ByVal AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' This query and the Bursary2 one differ only in the key text and the route. A copy-paste
        ' slip between them still compiles and sends the wrong filter.
        Dim urlParameters = String.Format("Bursary1={0}&AuditionApplicantDependantsMask={1}", Bursary1, AuditionApplicantDependantsMask)
        Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByBursary1Async", urlParameters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Retrieves a collection of AuditionApplicantModel for a given InvoiceTransID
    ''' </summary>
    ''' <param name="InvoiceTransID">The InvoiceTransID to be used to find the AuditionApplicantModel</param>
    ''' <returns>
    ''' A collection of Applicants that satisfy the criteria whose InvoiceTransID matches the parameter InvoiceTransID
    ''' </returns>
    ''' <param name="AuditionApplicantDependantsMask">
    ''' AuditionApplicantDependantsMask determines whether additional properties of the 
    ''' AuditionApplicantModel, specifically specified by the Mask, must be filled.
    ''' </param>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionApplicantByInvoiceTransIDAsync(InvoiceTransID As Guid, ByVal AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' Keep the route name in step with the key name. Nothing here checks that the two refer to
        ' the same lookup.
        Dim urlParameters = String.Format("InvoiceTransID={0}&AuditionApplicantDependantsMask={1}", InvoiceTransID, AuditionApplicantDependantsMask)
        Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByInvoiceTransIDAsync", urlParameters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Retrieves a collection of AuditionApplicantModel for a given Bursary2
    ''' </summary>
    ''' <param name="Bursary2">The Bursary2 to be used to find the AuditionApplicantModel</param>
    ''' <returns>
    ''' A collection of Applicants that satisfy the criteria whose Bursary2 matches the parameter Bursary2
    ''' </returns>
    ''' <param name="AuditionApplicantDependantsMask">
    ''' AuditionApplicantDependantsMask determines whether additional properties of the 
    ''' AuditionApplicantModel, specifically specified by the Mask, must be filled.
    ''' </param>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionApplicantByBursary2Async(Bursary2 As Guid, ByVal AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim urlParameters = String.Format("Bursary2={0}&AuditionApplicantDependantsMask={1}", Bursary2, AuditionApplicantDependantsMask)
        Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByBursary2Async", urlParameters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Retrieves a collection of AuditionApplicantModel for a given AdditionalInformationForm
    ''' </summary>
    ''' <param name="AdditionalInformationForm">The AdditionalInformationForm to be used to find the AuditionApplicantModel</param>
    ''' <returns>
    ''' A collection of Applicants that satisfy the criteria whose AdditionalInformationForm matches the parameter AdditionalInformationForm
    ''' </returns>
    ''' <param name="AuditionApplicantDependantsMask">
    ''' AuditionApplicantDependantsMask determines whether additional properties of the 
    ''' AuditionApplicantModel, specifically specified by the Mask, must be filled.
    ''' </param>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionApplicantByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, ByVal AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' As in the other lookups, the mask is sent without any check. Any Integer, including zero
        ' or a negative value, reaches the server as its decimal text.
        Dim urlParameters = String.Format("AdditionalInformationForm={0}&AuditionApplicantDependantsMask={1}", AdditionalInformationForm, AuditionApplicantDependantsMask)
        ' The reply context is returned as GetListAsync produced it, so this method adds no
        ' handling of its own for an empty list or a failed call.
        Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByAdditionalInformationFormAsync", urlParameters, UseMaster).ConfigureAwait(False)
    End Function


End Class
