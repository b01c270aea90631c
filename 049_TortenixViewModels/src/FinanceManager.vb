' Keeps optional finance view-model collections alongside the updateable view model and container
' passed to the constructor, and advances the update stage of whichever collections exist.
' Collections still Nothing are skipped. For card schedules, the line collection of each schedule
' advances before the schedule collection itself.
Imports Tortenix.Core.ViewModels
Partial Public Class FinanceManager
    Private DLAdjustmentViewModelCollection As DLInvoiceLineViewModelCollection
    Private DLReceiptViewModelCollection As DLReceiptViewModelCollection
    Private DLRefundViewModelCollection As DLRefundViewModelCollection
    Private ModifiedCardScheduleViewModelCollection As CardScheduleViewModelCollection
    Private ContactActivityViewModelCollection As ContactActivityViewModelCollection

    Private ContainingUpdateableViewModel As IUpdateableViewModel
    Private ParentContainerViewModel As IContainerViewModel

    Public Sub New(ByVal UpdateableViewModel As IUpdateableViewModel,
                   ByVal ContainerViewModel As IContainerViewModel)
        ContainingUpdateableViewModel = UpdateableViewModel
        ParentContainerViewModel = ContainerViewModel
    End Sub

    ''' <summary>
    ''' Each collection is checked on its own, so any mix of created and uncreated collections
    ''' works. Calling this with none created does nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If DLAdjustmentViewModelCollection IsNot Nothing Then
            DLAdjustmentViewModelCollection.IncrementUpdateStages()
        End If

        If DLReceiptViewModelCollection IsNot Nothing Then
            DLReceiptViewModelCollection.IncrementUpdateStages()
        End If

        If DLRefundViewModelCollection IsNot Nothing Then
            DLRefundViewModelCollection.IncrementUpdateStages()
        End If

        If ModifiedCardScheduleViewModelCollection IsNot Nothing Then
            ' A schedule whose line collection is Nothing is skipped, but the schedule collection
            ' itself still advances afterwards.
            For Each viewModel As CardScheduleViewModel In ModifiedCardScheduleViewModelCollection.vmList
                If viewModel.CardScheduleLineViewModelCollection IsNot Nothing Then
                    viewModel.CardScheduleLineViewModelCollection.IncrementUpdateStages()
                End If
            Next
            ModifiedCardScheduleViewModelCollection.IncrementUpdateStages()
        End If

        If ContactActivityViewModelCollection IsNot Nothing Then
            ContactActivityViewModelCollection.IncrementUpdateStages()
        End If
    End Sub


End Class
