' Loads audition applicant lookup rows from an AuditionApplicantProxy, filtered by one Guid key
' (Bursary2, Debtor, DiscountCodeID or InvoiceTransID), and turns each row into an
' AuditionApplicantViewModel. All four methods follow the same path: optionally clear VmList, open
' a proxy with UseMaster, await the lookup, return the reply's context on failure, then build and
' initialise a view model for each row. VmList and UseMaster are shared with the rest of the
' partial class. With ClearList False, calls can be chained to merge results from several keys
' without repeating an applicant.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModelCollection

#Region "methods"

#Region "Lookup"
    Public Async Function GetLookupByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed lookup with ClearList True still
        ' leaves VmList empty.
        If (ClearList) Then
            VmList.Clear()
        End If

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using P As New AuditionApplicantProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await P.AuditionApplicantLookupByBursary2Async(Bursary2)
            ' On failure, the server's reply is converted and returned, and no view models are
            ' built from it.
            If Not Reply.Success Then Return Reply.ToServerReplyContext

            'update VM list
            For Each M As LKAuditionApplicantModel In Reply.ModelList
                ' Duplicate filtering only runs when merging: an existing entry with the same
                ' AuditionApplicant key wins, and the new row is dropped. For example, a Debtor
                ' lookup after a Bursary2 lookup skips applicants already loaded. Every VmList
                ' item must be an AuditionApplicantViewModel for the DirectCast to succeed.
                If ClearList = False AndAlso VmList.Any(Function(x) DirectCast(x, AuditionApplicantViewModel).AuditionApplicant = M.AuditionApplicant) Then
                    Continue For
                End If

                ' The view model receives this collection as its first argument and wraps the
                ' lookup row, with no full model supplied.
                Dim VM As New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = M}, False)
                ' Rows are initialised one at a time, so each load finishes before the next row is
                ' handled.
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        'all good, return success
        Return New ServerReplyContext
    End Function
#End Region

#Region "Lookup"
    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then
            VmList.Clear()
        End If

        Using P As New AuditionApplicantProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await P.AuditionApplicantLookupByDebtorAsync(Debtor)
            ' The failure path is the same as in the Bursary2 lookup, and VmList may already have
            ' been cleared.
            If Not Reply.Success Then Return Reply.ToServerReplyContext

            'update VM list
            For Each M As LKAuditionApplicantModel In Reply.ModelList
                ' Applicants already in VmList are skipped only when ClearList is False.
                If ClearList = False AndAlso VmList.Any(Function(x) DirectCast(x, AuditionApplicantViewModel).AuditionApplicant = M.AuditionApplicant) Then
                    Continue For
                End If

                Dim VM As New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = M}, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        'all good, return success
        Return New ServerReplyContext
    End Function
#End Region

#Region "Lookup"
    Public Async Function GetLookupByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then
            VmList.Clear()
        End If

        Using P As New AuditionApplicantProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await P.AuditionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID)
            ' The failure path is the same as in the Bursary2 lookup, and VmList may already have
            ' been cleared.
            If Not Reply.Success Then Return Reply.ToServerReplyContext

            'update VM list
            For Each M As LKAuditionApplicantModel In Reply.ModelList
                ' The same AuditionApplicant key check stops duplicates when the results are
                ' merged into the existing list.
                If ClearList = False AndAlso VmList.Any(Function(x) DirectCast(x, AuditionApplicantViewModel).AuditionApplicant = M.AuditionApplicant) Then
                    Continue For
                End If

                Dim VM As New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = M}, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        'all good, return success
        Return New ServerReplyContext
    End Function
#End Region

#Region "Lookup"
    Public Async Function GetLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then
            VmList.Clear()
        End If

        Using P As New AuditionApplicantProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await P.AuditionApplicantLookupByInvoiceTransIDAsync(InvoiceTransID)
            ' On failure, the server's reply is returned, and no invoice-based rows are added.
            If Not Reply.Success Then Return Reply.ToServerReplyContext

            'update VM list
            For Each M As LKAuditionApplicantModel In Reply.ModelList
                ' An applicant that is already listed keeps its existing view model, and this row
                ' is skipped.
                If ClearList = False AndAlso VmList.Any(Function(x) DirectCast(x, AuditionApplicantViewModel).AuditionApplicant = M.AuditionApplicant) Then
                    Continue For
                End If

                Dim VM As New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = M}, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        'all good, return success
        Return New ServerReplyContext
    End Function
#End Region

#End Region

End Class
