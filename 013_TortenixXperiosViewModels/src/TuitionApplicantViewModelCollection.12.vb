' Loads tuition applicant models into this collection, each method filtering by a single Guid key.
' Every method builds a fresh TuitionApplicantProxy from UseMaster and awaits the filtered list.
' It passes the reply to LoadListAsync with the caller's ClearList flag. Only when
' IsDependancyViewModel is false does it then await LoadLookupsAsync and store the result in
' LookupsLoaded. The list load always finishes before the lookups start, and the same reply
' context goes back to the caller.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Xml.Serialization
Imports SkiaSharp
Imports System.Transactions

Partial Public Class TuitionApplicantViewModelCollection

    ''' <summary>
    ''' A new proxy is created on each call, so no proxy state carries over between loads; ClearList
    ''' defaults to False and is handed straight to LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
            Dim listContext = Await New TuitionApplicantProxy(UseMaster, False).GetTuitionApplicantModelListByDebtorAsync(Debtor)
            Await LoadListAsync(listContext, ClearList)
            If Not IsDependancyViewModel Then
                ' LookupsLoaded is overwritten on every non-dependency call, even if lookups were
                ' loaded earlier.
                Me.LookupsLoaded = Await LoadLookupsAsync
            End If
            Return listContext
    End Function

    Public Async Function GetItemsByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
            Dim listContext = Await New TuitionApplicantProxy(UseMaster, False).GetTuitionApplicantModelListByDiscountCodeIDAsync(DiscountCodeID)
            Await LoadListAsync(listContext, ClearList)
            If Not IsDependancyViewModel Then
                Me.LookupsLoaded = Await LoadLookupsAsync
            End If
            Return listContext
    End Function

    Public Async Function GetItemsByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
            Dim listContext = Await New TuitionApplicantProxy(UseMaster, False).GetTuitionApplicantModelListByTerm1InvoiceLineIDAsync(Term1InvoiceLineID)
            Await LoadListAsync(listContext, ClearList)
            If Not IsDependancyViewModel Then
                Me.LookupsLoaded = Await LoadLookupsAsync
            End If
            Return listContext
    End Function

    Public Async Function GetItemsByGenderAsync(Gender As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
            Dim listContext = Await New TuitionApplicantProxy(UseMaster, False).GetTuitionApplicantModelListByGenderAsync(Gender)
            Await LoadListAsync(listContext, ClearList)
            If Not IsDependancyViewModel Then
                Me.LookupsLoaded = Await LoadLookupsAsync
            End If
            ' The reply context is returned only after both awaits have finished.
            Return listContext
    End Function

End Class
