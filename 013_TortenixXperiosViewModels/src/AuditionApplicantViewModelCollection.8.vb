' Fetches audition applicant lists from the server, each filtered by one Guid key: invoice
' transaction, interest source, leave reason or additional information form. The results are
' loaded into this collection. Every method runs the same steps in order. A fresh
' AuditionApplicantProxy built from UseMaster makes the request, and LoadListAsync takes the reply
' with the ClearList flag. Only then, for a collection that is not a dependency view model, does
' LoadLookupsAsync run and set LookupsLoaded. The server reply context goes back to the caller as
' received.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.Request


Partial Public Class AuditionApplicantViewModelCollection

#Region "Query Results"

    ''' <summary>
    ''' The dependants mask and ClearList default to 0 and False, so a bare call passes mask 0 to
    ''' the proxy and False to LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim context As ServerModelListReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(Me.UseMaster, False).GetAuditionApplicantModelListByInvoiceTransIDAsync(InvoiceTransID, IncludeAuditionApplicantDependantsMask)

        ' Awaited first, so LoadLookupsAsync starts only after this list load has finished.
        Await Me.LoadListAsync(context, ClearList)

        ' Dependency view models skip the lookup load, which leaves LookupsLoaded at its earlier
        ' value.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return context

    End Function

    Public Async Function GetItemsByInterestSourceAsync(ByVal InterestSource As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim context As ServerModelListReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(Me.UseMaster, False).GetAuditionApplicantModelListByInterestSourceAsync(InterestSource, IncludeAuditionApplicantDependantsMask)

        Await Me.LoadListAsync(context, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return context

    End Function

    Public Async Function GetItemsByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim context As ServerModelListReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(Me.UseMaster, False).GetAuditionApplicantModelListByLeaveReasonAsync(LeaveReason, IncludeAuditionApplicantDependantsMask)

        Await Me.LoadListAsync(context, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return context

    End Function

    ''' <summary>
    ''' Same sequence as the invoice transaction query; only the proxy method and its filter key
    ''' differ.
    ''' </summary>
    Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim context As ServerModelListReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(Me.UseMaster, False).GetAuditionApplicantModelListByAdditionalInformationFormAsync(AdditionalInformationForm, IncludeAuditionApplicantDependantsMask)

        Await Me.LoadListAsync(context, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return context

    End Function

#End Region

End Class
