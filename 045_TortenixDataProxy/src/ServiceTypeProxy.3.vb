' Looks up service type records by one of six email-template identifiers. Each method turns its
' Guid into a "Name=value" argument string and passes it, with a route named after the method, to
' the inherited GetListAsync. The methods keep no state of their own and need no call order; each
' makes one awaited request and returns its list reply unchanged. The UseMaster flag is forwarded
' to GetListAsync as given.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports System.Threading.Tasks
Imports System.Runtime.CompilerServices

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this method instead of into it, and the
    ''' same attribute marks every method below.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetServiceTypeByEmailTemplateWelcomeMessageAsync(EmailTemplateWelcomeMessage As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' A Guid formats as hex digits and hyphens only, for example
        ' "EmailTemplateWelcomeMessage=3f2504e0-4f89-11d3-9a0c-0305e82c3301", so the argument
        ' needs no escaping.
        Dim args As String = String.Format("EmailTemplateWelcomeMessage={0}", EmailTemplateWelcomeMessage)
        ' ConfigureAwait(False) lets the continuation run without going back to the caller's
        ' synchronization context.
        Dim serverResponse = Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateWelcomeMessageAsync", args, UseMaster).ConfigureAwait(False)
        ' Returning through a local gives the same result as the direct Return Await used by the
        ' other methods.
        Return serverResponse
    End Function 'GetServiceTypeByEmailTemplateWelcomeMessageAsync

    <DebuggerStepThrough()>
    Public Async Function GetServiceTypeByEmailTemplateWithdrawalProcessedAsync(EmailTemplateWithdrawalProcessed As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' Only the key name and route differ from the welcome-message lookup, and both are
        ' literals that must match what the server expects.
        Dim args As String = String.Format("EmailTemplateWithdrawalProcessed={0}", EmailTemplateWithdrawalProcessed)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateWithdrawalProcessedAsync", args, UseMaster).ConfigureAwait(False)
    End Function 'GetServiceTypeByEmailTemplateWithdrawalProcessedAsync

    <DebuggerStepThrough()>
    Public Async Function GetServiceTypeByEmailTemplateApplicationAcceptedAsync(EmailTemplateApplicationAccepted As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim args As String = String.Format("EmailTemplateApplicationAccepted={0}", EmailTemplateApplicationAccepted)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateApplicationAcceptedAsync", args, UseMaster).ConfigureAwait(False)
    End Function 'GetServiceTypeByEmailTemplateApplicationAcceptedAsync

    <DebuggerStepThrough()>
    Public Async Function GetServiceTypeByEmailTemplateApplicationForApprovalSucesssAsync(EmailTemplateApplicationForApprovalSucesss As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' The key and route literals are sent exactly as written, with the same spelling as the
        ' parameter name.
        Dim args As String = String.Format("EmailTemplateApplicationForApprovalSucesss={0}", EmailTemplateApplicationForApprovalSucesss)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateApplicationForApprovalSucesssAsync", args, UseMaster).ConfigureAwait(False)
    End Function 'GetServiceTypeByEmailTemplateApplicationForApprovalSucesssAsync

    <DebuggerStepThrough()>
    Public Async Function GetServiceTypeByEmailTemplateApplicationRejectedAsync(EmailTemplateApplicationRejected As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim args As String = String.Format("EmailTemplateApplicationRejected={0}", EmailTemplateApplicationRejected)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateApplicationRejectedAsync", args, UseMaster).ConfigureAwait(False)
    End Function 'GetServiceTypeByEmailTemplateApplicationRejectedAsync

    <DebuggerStepThrough()>
    Public Async Function GetServiceTypeByEmailTemplateWaitingListAsync(EmailTemplateWaitingList As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim args As String = String.Format("EmailTemplateWaitingList={0}", EmailTemplateWaitingList)
        ' The reply from GetListAsync is returned as is, with no filtering or check of its
        ' contents here.
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateWaitingListAsync", args, UseMaster).ConfigureAwait(False)
    End Function 'GetServiceTypeByEmailTemplateWaitingListAsync

End Class
