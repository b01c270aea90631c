' Fetches an invoice's current card schedule and then its lines from the server, only while the
' schedule has no ItemModel yet. The first failed fetch shows an error message and returns that
' failed reply.
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class FinanceManager

#Region "Card Schedule ListView"

#Region "CardScheduleView Methods"

#Region "CardScheduleView Item Methods"

    Private Async Function LoadCardSchedule(DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)

        ' An ItemModel that is already set skips every fetch, and the method returns a new
        ' ServerReplyContext.
        If DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
            Dim l_ServerReturn As ServerReplyContext = Await DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.GetItem(0)
            If l_ServerReturn.Success = False Then
                BaseViewModel.DisplayErrorMessage("Load Card Schedule", l_ServerReturn.ErrorContext, Nothing)
                Return l_ServerReturn
            End If

            ' Lines are fetched one at a time in list order, so a failure leaves the later lines
            ' unfetched.
            For Each l_Line As CardScheduleLineViewModel In DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.CardScheduleLineViewModelCollection.vmList
                l_ServerReturn = Await l_Line.GetItem(0)
                If l_ServerReturn.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Load Card Schedule line", l_ServerReturn.ErrorContext, Nothing)
                    Return l_ServerReturn
                End If
            Next
        End If

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Values start at 1, so a zero value matches no member.
    ''' </summary>
    Public Enum CardScheduleAllocationEnum
        AllocateFromStartOfList = 1
        AllocateFromEndOfList = 2
        AllocateAcrossList = 3
    End Enum

#End Region

#End Region

#End Region


End Class
