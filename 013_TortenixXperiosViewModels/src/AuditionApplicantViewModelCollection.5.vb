Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModelCollection


#Region "GetLookupByRemissionAsync"
    ''' <summary>
    ''' Get a lookup list of All Audition Applicants based on Remission.
    ''' </summary>
    ''' <param name="Remission">The Remission ID to get the Audition Applicant List for.</param>
    ''' <param name="ClearList"></param>
    ''' <returns>If succeeded, <see cref="ServerReplyContext"/>. If failed, <see
    ''' cref="ModelLoadFailedViewModel"/>.</returns>
    Public Async Function GetLookupByRemissionAsync(Remission As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the proxy call, so if the lookup fails the caller is left
        ' with an empty list, not the previous contents.
        If ClearList Then
            VmList.Clear()
        End If
        Using dbAuditionApplicant As New AuditionApplicantProxy(UseMaster, False)
            Dim rpl = Await dbAuditionApplicant.AuditionApplicantLookupByRemissionAsync(Remission)
            ' Returning here leaves the Using block, which disposes the proxy, and passes the
            ' proxy's failure reply back to the caller.
            If Not rpl.Success Then Return rpl.ToServerReplyContext
            For Each Lookup In rpl.ModelList
                ' The ID check runs only when adding to an existing list. With ClearList True,
                ' applicants repeated within one reply are not filtered.
                If Not ClearList Then
                    ' Every item in VmList must be an AuditionApplicantViewModel, or this cast
                    ' throws InvalidCastException. Each lookup scans the whole list, so adding
                    ' 50 rows to 200 existing entries makes up to 10,000 comparisons.
                    If VmList.Any(Function(a) DirectCast(a, AuditionApplicantViewModel).AuditionApplicant = Lookup.AuditionApplicant) Then
                        Continue For
                    End If
                End If
                ' The loads are awaited one at a time, so the entries are initialised in the
                ' order the reply lists them.
                Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Lookup}, False)).InitialiseDataloadAsync
            Next
        End Using
        ' An empty reply still returns success, leaving the list empty or unchanged.
        Return New ServerReplyContext
    End Function
#End Region

#Region "GetLookupBySubsidyAsync"
    ''' <summary>
    ''' Get a lookup list of All Audition Applicants based on Subsidy.
    ''' </summary>
    ''' <param name="Subsidy">The Subsidy ID to get the Audition Applicant List for.</param>
    ''' <param name="ClearList"></param>
    ''' <returns>If succeeded, <see cref="ServerReplyContext"/>. If failed, <see
    ''' cref="ModelLoadFailedViewModel"/>.</returns>
    Public Async Function GetLookupBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            ' Clearing first means a failed lookup leaves an empty list.
            VmList.Clear()
        End If
        Using dbAuditionApplicant As New AuditionApplicantProxy(UseMaster, False)
            Dim rpl = Await dbAuditionApplicant.AuditionApplicantLookupBySubsidyAsync(Subsidy)
            If Not rpl.Success Then Return rpl.ToServerReplyContext
            For Each Lookup In rpl.ModelList
                If Not ClearList Then
                    ' Every item must be an AuditionApplicantViewModel, or this cast throws.
                    If VmList.Any(Function(a) DirectCast(a, AuditionApplicantViewModel).AuditionApplicant = Lookup.AuditionApplicant) Then
                        Continue For
                    End If
                End If
                Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Lookup}, False)).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
#End Region

#Region "GetLookupByVATCodeAsync"
    ''' <summary>
    ''' Get a lookup list of All Audition Applicants based on VATCode.
    ''' </summary>
    ''' <param name="VATCode">The VATCode ID to get the Audition Applicant List for.</param>
    ''' <param name="ClearList"></param>
    ''' <returns>If succeeded, <see cref="ServerReplyContext"/>. If failed, <see
    ''' cref="ModelLoadFailedViewModel"/>.</returns>
    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            ' Clearing first means a failed lookup leaves an empty list.
            VmList.Clear()
        End If
        Using dbAuditionApplicant As New AuditionApplicantProxy(UseMaster, False)
            Dim rpl = Await dbAuditionApplicant.AuditionApplicantLookupByVATCodeAsync(VATCode)
            If Not rpl.Success Then Return rpl.ToServerReplyContext
            For Each Lookup In rpl.ModelList
                If Not ClearList Then
                    ' Every item must be an AuditionApplicantViewModel, or this cast throws.
                    If VmList.Any(Function(a) DirectCast(a, AuditionApplicantViewModel).AuditionApplicant = Lookup.AuditionApplicant) Then
                        Continue For
                    End If
                End If
                Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Lookup}, False)).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
#End Region

#Region "GetLookupByInvoiceTransIDAuditionAsync"
    ''' <summary>
    ''' Get a lookup list of All Audition Applicants based on the values of a unique InvoiceTrans entity.
    ''' </summary>
    ''' <param name="InvoiceTransID">The ID of the Audition related to the InvoiceTrans entity.</param>
    ''' <param name="Audition"></param>
    ''' <param name="ClearList"></param>
    ''' <returns>If succeeded, <see cref="ServerReplyContext"/>. If failed, <see
    ''' cref="ModelLoadFailedViewModel"/>.</returns>
    Public Async Function GetLookupByInvoiceTransIDAuditionAsync(InvoiceTransID As Guid, Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            ' Clearing first means a failed lookup leaves an empty list.
            VmList.Clear()
        End If
        Using dbAuditionApplicant As New AuditionApplicantProxy(UseMaster, False)
            ' Both IDs are passed together, and the pair selects the applicants.
            Dim rpl = Await dbAuditionApplicant.AuditionApplicantLookupByInvoiceTransIDAuditionAsync(InvoiceTransID, Audition)
            If Not rpl.Success Then Return rpl.ToServerReplyContext
            For Each lk In rpl.ModelList
                If Not ClearList Then
                    ' Every item must be an AuditionApplicantViewModel, or this cast throws.
                    If VmList.Any(Function(a) DirectCast(a, AuditionApplicantViewModel).AuditionApplicant = lk.AuditionApplicant) Then
                        Continue For
                    End If
                End If
                Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = lk}, False)).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
#End Region

End Class
