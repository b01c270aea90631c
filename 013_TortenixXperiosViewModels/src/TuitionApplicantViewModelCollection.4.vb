' Loads tuition applicant lookup rows into this collection by venue contact, debtor, discount code
' or term 1 invoice line. Each method optionally clears VmList, opens a TuitionApplicantProxy with
' UseMaster and awaits the matching lookup. On failure it returns the result converted with
' ToServerReplyContext. On success it wraps each model in an LKTuitionApplicantViewModel, builds a
' TuitionApplicantViewModel with this collection as its first argument, and awaits
' InitialiseDataloadAsync on each one in result order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

    Public Async Function GetLookupByVenueContactIDAsync(VenueContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the fetch, so a failed lookup with ClearList True leaves the
        ' list empty rather than holding the previous rows.
        If ClearList = True Then VmList.Clear()

        Using loDal As New TuitionApplicantProxy(UseMaster, False)

            Dim loResults = Await loDal.TuitionApplicantLookupByVenueContactIDAsync(VenueContactID)
            If loResults.Success = False Then Return loResults.ToServerReplyContext

            For Each loModel In loResults.ModelList
                ' When appending (ClearList False), a model whose ID already matches an entry in
                ' VmList is skipped; e.g. existing IDs A and B with results B and C only builds a
                ' view model for C.
                If ClearList = False AndAlso VmList.Any(Function(p) p.ID = loModel.ID) = True Then Continue For
                Dim loVm As New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = loModel}, False)
                ' Awaited inside the loop, so data loads run one after another and the proxy stays
                ' open until the last finishes.
                Await loVm.InitialiseDataloadAsync()

            Next
        End Using

        ' Reached only when the lookup succeeded; the reply is newly constructed rather than taken
        ' from the proxy result.
        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then VmList.Clear()

        ' Same clear, fetch, skip and initialise sequence as the venue contact lookup; only the
        ' key and the proxy call differ.
        Using loDal As New TuitionApplicantProxy(UseMaster, False)

            Dim loResults = Await loDal.TuitionApplicantLookupByDebtorAsync(Debtor)
            If loResults.Success = False Then Return loResults.ToServerReplyContext

            For Each loModel In loResults.ModelList
                If ClearList = False AndAlso VmList.Any(Function(p) p.ID = loModel.ID) = True Then Continue For
                Dim loVm As New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = loModel}, False)
                Await loVm.InitialiseDataloadAsync()

            Next
        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then VmList.Clear()

        ' Follows the same sequence, keyed by discount code.
        Using loDal As New TuitionApplicantProxy(UseMaster, False)

            Dim loResults = Await loDal.TuitionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID)
            If loResults.Success = False Then Return loResults.ToServerReplyContext

            For Each loModel In loResults.ModelList
                If ClearList = False AndAlso VmList.Any(Function(p) p.ID = loModel.ID) = True Then Continue For
                Dim loVm As New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = loModel}, False)
                Await loVm.InitialiseDataloadAsync()

            Next
        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then VmList.Clear()

        ' Follows the same sequence, keyed by term 1 invoice line.
        Using loDal As New TuitionApplicantProxy(UseMaster, False)

            Dim loResults = Await loDal.TuitionApplicantLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID)
            If loResults.Success = False Then Return loResults.ToServerReplyContext

            For Each loModel In loResults.ModelList
                If ClearList = False AndAlso VmList.Any(Function(p) p.ID = loModel.ID) = True Then Continue For
                Dim loVm As New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = loModel}, False)
                Await loVm.InitialiseDataloadAsync()

            Next
        End Using

        Return New ServerReplyContext

    End Function

End Class
