' Saves the delegate list, then brings dependent data in line with it: the finance manager, the
' current invoice, its current card schedule and the contact activity list. Each save is awaited
' in turn, and the first unsuccessful server reply is returned at once, so later saves are
' skipped. After a successful save, the contact activity collection is cleared and released.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection

    ''' <summary>
    ''' ContactTag, with value 0, is the only lookup key defined for the delegate list.
    ''' </summary>
    Public Enum vmEventDelegateListLookupEnum As Integer
        ContactTag = 0
    End Enum

    ''' <summary>
    ''' The delegate list is saved first because the other saves are meant to match it. If it fails,
    ''' nothing else is attempted.
    ''' </summary>
    Public Async Function UpdateDelegatesAsync() As Task(Of ServerReplyContext)
        Dim srvrReply As ServerReplyContext = Await UpdateListAsync()

        If Not srvrReply.Success Then
            Return srvrReply
        End If

        'Save the finance manager so it is in date with the current delegate list
        If FinanceManager IsNot Nothing Then
            srvrReply = Await FinanceManager.UpdateAsync

            If Not srvrReply.Success Then
                Return srvrReply
            End If
        End If

        'Save the current invoice (if there is one and it has been modified) so it is in date with the current delegate list
        If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
            ' The invoice is saved only when its item model reports IsModified. An unmodified
            ' invoice leaves the earlier reply unchanged.
            If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified Then
                srvrReply = Await CurrentListViewModel.DLInvoiceViewModelCollection.UpdateListAsync
                If Not srvrReply.Success Then
                    Return srvrReply
                End If
            End If
        End If

        'Account for any changes to the current card schedule
        If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
            If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.CurrentListViewModel IsNot Nothing Then
                ' This step tests Modified on the card schedule view model itself, not an
                ' ItemModel.IsModified flag as the invoice step does.
                If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Modified Then
                    srvrReply = Await CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.UpdateListAsync
                    If Not srvrReply.Success Then
                        Return srvrReply
                    End If
                End If
            End If
        End If

        If ContactActivityViewModelCollection IsNot Nothing Then
            srvrReply = Await ContactActivityViewModelCollection.UpdateListAsync
            If Not srvrReply.Success Then
                Return srvrReply
            End If

            ' Clearing and setting the collection to Nothing happens only after a successful save.
            ' On failure, the collection and its pending changes are kept.
            ContactActivityViewModelCollection.ClearCollection()
            ContactActivityViewModelCollection = Nothing
        End If

        ' If no optional save ran, this is the reply from the delegate list save.
        Return srvrReply
    End Function

End Class
