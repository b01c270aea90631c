Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports System.Runtime.CompilerServices

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Lookup Loader"

    Private Async Function EnsureDebtor_DebtorLKLoadedAsync() As task
        ' Same cache rule as the applicant lookup: fetch only when missing or when Debtor has
        ' changed.
        If (Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor) Then


            Dim wProxy As DebtorProxy = New DebtorProxy(Me.UseMaster, False)
            Dim wReply As ServerLKModelReplyContext(Of LKDebtorModel) = Await wProxy.DebtorLookupItemAsync(Me.Debtor.Value)
            If (Not wReply.Success) Then
                BaseViewModel.DisplayErrorMessage("Lookup Debtor", wReply.ErrorContext, Nothing)
                Return
            End If

            Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {
                        .LKDebtorModel = wReply.Model
                    }
            Me.RaisePropertyChanged("Debtor_DebtorLK")
            Me.RaisePropertyChanged("Debtor_DisplayName")
            Me.LookupPopulated("Debtor_DebtorLK")

        End If
    End Function



#End Region

#Region "Child Model Loader"
    Private Async Function LoadStudyItemsChildAsync() As task
        Await Me.LoadStudyItemsAsync()
    End Function

    Private Async Function LoadLookupDLInvoiceChildAsync() As task

        Await Me.LoadLookupDLInvoiceAsync()
        ' Selects the first related invoice, or Nothing when the list is empty.
        Me.ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = Me.RelatedInvoices.FirstOrDefault

    End Function
#End Region

#Region "Zendevio Journal"
    Private Async Function LoadJournalAsync() As Task
        ' The journal key is Booker first, then Debtor, then PupilID. For example, with no Booker
        ' and Debtor 42, the journal of 42 is loaded. If all three are empty, .Value throws.
        Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
    End Function
#End Region

#Region "Lookup Requests"
    Private Async Function LoadAuditionApplicant_AuditionApplicantLKAsync() As task
        Await Me.EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()
    End Function

    Private Async Function LoadDebtor_DebtorLKAsync() As task
        Await Me.EnsureDebtor_DebtorLKLoadedAsync()
    End Function

    Private Async Function LoadInvoiceTransID_DLInvoiceLKAsync() As task
        Await Me.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
    End Function
#End Region


End Class
