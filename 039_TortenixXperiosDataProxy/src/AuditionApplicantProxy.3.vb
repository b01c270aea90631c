' Wraps server calls for audition applicant models. Each list method builds a query string from
' its arguments and passes it, with a fixed route, to the inherited GetModelListAsync, returning
' the server's reply context unchanged. The update method sends a model through the inherited
' UpdateModelAsync and calls AcceptAllChanges on that model only when the reply reports success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' DataProxy class for AuditionApplicant.
''' </summary>
Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

    'Model Relative
    Public Async Function GetAuditionApplicantModelListByRemissionAsync(Remission As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' The mask integer is passed through as is, so which dependants it selects is decided by
        ' the server.
        Dim subpath As String = $"Remission={Remission}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByRemission", subpath).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantModelListBySubsidyAsync(Subsidy As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim subpath As String = $"Subsidy={Subsidy}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListBySubsidy", subpath).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Unlike the other list queries, this sends no dependants mask and returns a different model
    ''' type.
    ''' </summary>
    Public Async Function SelectForOfferAsync(AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicant_SelectForOfferModel))
        Dim subpath As String = $"AuditionApplicant={AuditionApplicant}"
        Return Await Me.GetModelListAsync(Of AuditionApplicant_SelectForOfferModel)("AuditionApplicant/SelectForOffer", subpath).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantModelListByVATCodeAsync(VATCode As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim subpath As String = $"VATCode={VATCode}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByVATCode", subpath).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantModelListByInvoiceTransIDAuditionAsync(InvoiceTransID As Guid?, Audition As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' A Nothing InvoiceTransID interpolates as an empty string, giving a query that starts
        ' "InvoiceTransID=&Audition=" followed by the audition Guid.
        Dim subpath As String = $"InvoiceTransID={InvoiceTransID}&Audition={Audition}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"

        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByInvoiceTransIDAudition", subpath).ConfigureAwait(False)
    End Function

    Public Async Function UpdateAuditionApplicantModelAsync(AuditionApplicantModel As AuditionApplicantModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await Me.UpdateModelAsync(Of AuditionApplicantModel)("AuditionApplicant", AuditionApplicantModel).ConfigureAwait(False)
        ' On failure the model's changes stay pending, and the reply is still returned for the
        ' caller to inspect.
        If reply.Success Then
            AuditionApplicantModel.AcceptAllChanges()
        End If
        Return reply
    End Function
End Class
