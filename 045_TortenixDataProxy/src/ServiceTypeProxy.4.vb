' Each method forwards a ServiceType query or update to the inherited TortenixBaseProxy helpers.
' It builds a "Name=value" context string from its Guid argument, pairs it with a
' "ServiceType/..." route, and passes both, together with UseMaster, to GetListAsync or
' GetObjectAsync. The reply comes back unchanged. The update method also accepts the model's
' changes, but only when the server reports success.
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function GetServiceTypeByEmailTemplateWaitingListInvitationAsync(EmailTemplateWaitingListInvitation As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' String.Format writes the Guid in its default hyphenated form, so the text is the
        ' parameter name, "=", then the 36-character id.
        Dim tcxt = String.Format("EmailTemplateWaitingListInvitation={0}", EmailTemplateWaitingListInvitation)
        ' The reply context is returned without checking Success, so callers must inspect it
        ' themselves. ConfigureAwait(False) stops the continuation from resuming on the caller's
        ' context.
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateWaitingListInvitationAsync", tcxt, UseMaster).ConfigureAwait(False)
    End Function
    <DebuggerStepThrough>
    Public Async Function GetServiceTypeByEmailTemplateStudyOfferAsync(EmailTemplateStudyOffer As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim tcxt = String.Format("EmailTemplateStudyOffer={0}", EmailTemplateStudyOffer)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateStudyOfferAsync", tcxt, UseMaster).ConfigureAwait(False)
    End Function
    <DebuggerStepThrough>
    Public Async Function GetServiceTypeByEmailTemplateStudyAcceptedAsync(EmailTemplateStudyAccepted As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim tcxt = String.Format("EmailTemplateStudyAccepted={0}", EmailTemplateStudyAccepted)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateStudyAcceptedAsync", tcxt, UseMaster).ConfigureAwait(False)
    End Function
    <DebuggerStepThrough>
    Public Async Function GetServiceTypeByManagerAsync(Manager As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' This uses the same single-parameter pattern: the key in the context string is the
        ' argument's name, and the route ends with the method's own name.
        Dim tcxt = String.Format("Manager={0}", Manager)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByManagerAsync", tcxt, UseMaster).ConfigureAwait(False)
    End Function
    <DebuggerStepThrough>
    Public Async Function GetServiceTypeByAssistantManagerAsync(AssistantManager As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim tcxt = String.Format("AssistantManager={0}", AssistantManager)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByAssistantManagerAsync", tcxt, UseMaster).ConfigureAwait(False)
    End Function

    <DebuggerStepThrough>
    Public Async Function GetServiceTypeTermsAndConditionsAsync(ServiceType As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Concatenating with ToString produces the same "ServiceType=" plus hyphenated Guid text
        ' that String.Format gives elsewhere.
        Dim tcxt = "ServiceType=" & ServiceType.ToString
        ' GetObjectAsync returns a single String reply instead of a model list.
        Return Await GetObjectAsync(Of String)("ServiceType/GetServiceTypeTermsAndConditionsAsync", tcxt, UseMaster).ConfigureAwait(False)
    End Function
    <DebuggerStepThrough>
    Public Async Function UpdateServiceTypeAsync(ServiceTypeModel As ServiceTypeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' UpdateAsync receives only the bare resource name "ServiceType" and the whole model, not
        ' a route with a context string.
        Dim result = Await UpdateAsync("ServiceType", ServiceTypeModel, UseMaster).ConfigureAwait(False)
        ' A failed update skips AcceptAllChanges, so the model keeps its pending changes.
        If result.Success Then
            ServiceTypeModel.AcceptAllChanges()
        End If
        Return result
    End Function
End Class
