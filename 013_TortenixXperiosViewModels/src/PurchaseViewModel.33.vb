' Loads the lookup lists that the purchase view model offers for selection. Each list is fetched
' from its business-layer object only when needed, and its first entry is preselected. The six
' term loaders share one invoice-line list and a term marker, so calling them alternately
' refetches the list each time. The pupil, booker and debtor lists are fetched once and kept while
' non-empty. Term loaders query by _ID, so that must be set before they run.
Imports Tortenix.Xperios.BL
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy


Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices


Imports Tortenix.Xperios.ViewModels.Inorm.Common

Partial Public Class PurchaseViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Records the term the shared invoice-line list was last filled for; its default of 0 matches
    ''' no loader, and it changes only after a fetch returns.
    ''' </summary>
    Private _DLInvoiceLineLKTerm As Integer

    ''' <summary>
    ''' Loads the invoice lines grouped for term 1 unless already loaded for term 1, and preselects the first entry.
    ''' </summary>
    Private Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        ' All six term loaders fill this one list, so a call keeps it only when it is non-empty
        ' and was filled for the same term.
        If _DLInvoiceLineLK.Count = 0 OrElse _DLInvoiceLineLKTerm <> 1 Then

            _DLInvoiceLineLK = Await _BLDLInvoiceLineLK.ListInvoiceLinesGroupByTerm(_ID, 1)
            ' Assigned after the await, so a fetch that throws leaves the previous list and term
            ' in place.
            _DLInvoiceLineLKTerm = 1

            ' The null-conditional call skips selection when the term has no lines; otherwise the
            ' first line becomes the default choice.
            _DLInvoiceLineLK.FirstOrDefault()?.SetSelected()

        End If


    End Function

    Private Async Function EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        ' For example, after term 2 is loaded, a call for term 5 refetches, and a later call for
        ' term 2 fetches again, since only one term is held at a time.
        If _DLInvoiceLineLK.Count = 0 OrElse _DLInvoiceLineLKTerm <> 2 Then

            _DLInvoiceLineLK = Await _BLDLInvoiceLineLK.ListInvoiceLinesGroupByTerm(_ID, 2)
            _DLInvoiceLineLKTerm = 2

            _DLInvoiceLineLK.FirstOrDefault()?.SetSelected()

        End If


    End Function

    Private Async Function EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        ' A term whose query returns no lines is fetched again on every call, because Count stays
        ' 0.
        If _DLInvoiceLineLK.Count = 0 OrElse _DLInvoiceLineLKTerm <> 3 Then

            _DLInvoiceLineLK = Await _BLDLInvoiceLineLK.ListInvoiceLinesGroupByTerm(_ID, 3)
            _DLInvoiceLineLKTerm = 3

            _DLInvoiceLineLK.FirstOrDefault()?.SetSelected()

        End If


    End Function

    Private Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        If _DLInvoiceLineLK.Count = 0 OrElse _DLInvoiceLineLKTerm <> 4 Then

            _DLInvoiceLineLK = Await _BLDLInvoiceLineLK.ListInvoiceLinesGroupByTerm(_ID, 4)
            _DLInvoiceLineLKTerm = 4

            _DLInvoiceLineLK.FirstOrDefault()?.SetSelected()

        End If


    End Function

    Private Async Function EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        If _DLInvoiceLineLK.Count = 0 OrElse _DLInvoiceLineLKTerm <> 5 Then

            _DLInvoiceLineLK = Await _BLDLInvoiceLineLK.ListInvoiceLinesGroupByTerm(_ID, 5)
            _DLInvoiceLineLKTerm = 5

            _DLInvoiceLineLK.FirstOrDefault()?.SetSelected()

        End If


    End Function

    Private Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        If _DLInvoiceLineLK.Count = 0 OrElse _DLInvoiceLineLKTerm <> 6 Then

            _DLInvoiceLineLK = Await _BLDLInvoiceLineLK.ListInvoiceLinesGroupByTerm(_ID, 6)
            _DLInvoiceLineLKTerm = 6

            _DLInvoiceLineLK.FirstOrDefault()?.SetSelected()

        End If


    End Function


    Private Async Function EnsurePupilID_PupilLKLoadedAsync() As Task

        ' This list loads once: when non-empty, it is never fetched again.
        If _PupilLK.Count = 0 Then

            ' The returned list replaces the field, so an empty result leaves Count at 0 and the
            ' next call fetches again.
            _PupilLK = Await _BLPupilLK.ListPupils

            _PupilLK.FirstOrDefault()?.SetSelected()

        End If

    End Function

    Private Async Function EnsureBooker_BookerLKLoadedAsync() As Task

        If _BookerLK.Count = 0 Then

            _BookerLK = Await _BLBookerLK.GetList

            _BookerLK.FirstOrDefault()?.SetSelected()

        End If

    End Function
    Private Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task

        ' Kept once non-empty, like the booker list.
        If _DebtorLK.Count = 0 Then

            _DebtorLK = Await _BLBookerLK.GetList

            _DebtorLK.FirstOrDefault()?.SetSelected()

        End If

    End Function
End Class
