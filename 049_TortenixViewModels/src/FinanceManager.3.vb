' Saves the pending finance edits in a fixed chain: adjustments, receipts, refunds, modified card
' schedules with their lines, then contact activities. Each step runs only while the previous
' reply reports Success. Each collection that saves is set to Nothing, so a repeat call skips it.
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Partial Public Class FinanceManager

#Region " Update Functions "
    Public Async Function UpdateAsync() As Task(Of ServerReplyContext)

        ' Later steps test this reply, so when the adjustment collection is Nothing the chain goes
        ' on only if a fresh ServerReplyContext reports Success.
        Dim ibSuccess As New ServerReplyContext

        If Me.DLAdjustmentViewModelCollection IsNot Nothing Then

            ibSuccess = Await Me.DLAdjustmentViewModelCollection.UpdateListAsync

            If ibSuccess.Success Then

                ' Clearing and releasing the collection after a good save drops the changes that
                ' were just written.
                Me.DLAdjustmentViewModelCollection.ClearCollection()
                Me.DLAdjustmentViewModelCollection = Nothing

            End If

        End If

        If ibSuccess.Success AndAlso Me.DLReceiptViewModelCollection IsNot Nothing Then

            ibSuccess = Await Me.DLReceiptViewModelCollection.UpdateListAsync

            If ibSuccess.Success Then

                Me.DLReceiptViewModelCollection.ClearCollection()
                Me.DLReceiptViewModelCollection = Nothing

            End If

        End If

        If ibSuccess.Success AndAlso Me.DLRefundViewModelCollection IsNot Nothing Then

            ibSuccess = Await Me.DLRefundViewModelCollection.UpdateListAsync

            If ibSuccess.Success Then

                Me.DLRefundViewModelCollection.ClearCollection()
                Me.DLRefundViewModelCollection = Nothing

            End If

        End If

        If ibSuccess.Success AndAlso Me.ModifiedCardScheduleViewModelCollection IsNot Nothing Then

            ' Each schedule's lines are saved before the schedules themselves. A schedule without
            ' lines leaves the previous reply in place for the check below.
            For Each lcItem As CardScheduleViewModel In Me.ModifiedCardScheduleViewModelCollection.vmList

                If lcItem.CardScheduleLineViewModelCollection IsNot Nothing Then

                    ibSuccess = Await lcItem.CardScheduleLineViewModelCollection.UpdateListAsync

                End If
                If Not ibSuccess.Success Then

                    ' Returning here leaves the modified schedules collection set, so it is still
                    ' present on a later call.
                    Return ibSuccess

                End If

            Next

            ibSuccess = Await Me.ModifiedCardScheduleViewModelCollection.UpdateListAsync

            If ibSuccess.Success Then

                Me.ModifiedCardScheduleViewModelCollection.ClearCollection()
                Me.ModifiedCardScheduleViewModelCollection = Nothing

            End If

        End If

        If ibSuccess.Success AndAlso Me.ContactActivityViewModelCollection IsNot Nothing Then

            ibSuccess = Await Me.ContactActivityViewModelCollection.UpdateListAsync

            If ibSuccess.Success Then

                ' Only the reference is released here; the collection is not cleared first.
                Me.ContactActivityViewModelCollection = Nothing

            End If

        End If

        ' This is the last reply received, which is the first failure if any step failed.
        Return ibSuccess

    End Function

#End Region

End Class
