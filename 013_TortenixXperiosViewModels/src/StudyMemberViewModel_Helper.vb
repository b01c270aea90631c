' Loads and caches the display lookups for three foreign keys of a study member and feeds child
' lists and the journal into the view model. Each Ensure method asks a proxy for a lookup item,
' wraps the reply in a lookup view model and raises change notifications so bound fields refresh.
' The Load wrappers and child loaders are the entry points that call into these and the shared
' loaders of the class.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports System.Runtime.CompilerServices

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Lookup Loader"

    Private Async Function EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync() As task
        ' The server is asked again only when nothing is cached or the cached lookup's ID no
        ' longer matches the current key, so repeated calls for an unchanged key cost nothing.
        If (Me.m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse Me.m_AuditionApplicant_AuditionApplicantLK.ID <> Me.AuditionApplicant) Then

            Dim wProxy As AuditionApplicantProxy = New AuditionApplicantProxy(Me.UseMaster, False)
            ' Reading Value needs the key to hold a value; calling this with the key unset while
            ' the cache is empty throws InvalidOperationException.
            Dim wReply As ServerLKModelReplyContext(Of LKAuditionApplicantModel) = Await wProxy.AuditionApplicantLookupItemAsync(Me.AuditionApplicant.Value)
            ' On failure the error is shown and the old cached lookup is kept, so no change
            ' notifications are raised.
            If (Not wReply.Success) Then
                BaseViewModel.DisplayErrorMessage("Lookup AuditionApplicant", wReply.ErrorContext, Nothing)
                Return
            End If

            Me.m_AuditionApplicant_AuditionApplicantLK = New LKAuditionApplicantViewModel With {
                        .LKAuditionApplicantModel = wReply.Model
                    }
            ' The display name is raised with the lookup because it is shown from the newly cached
            ' item, and LookupPopulated runs last so it sees the populated value.
            Me.RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
            Me.RaisePropertyChanged("AuditionApplicant_DisplayName")
            Me.LookupPopulated("AuditionApplicant_AuditionApplicantLK")

        End If
    End Function

    Private Async Function EnsureDebtor_DebtorLKLoadedAsync() As task
        ' Same cache check and refresh as for AuditionApplicant, keyed on Debtor.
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

    Private Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As task
        ' Same pattern again, keyed on InvoiceTransID.
        If (Me.m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse Me.m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID) Then

            Dim wProxy As DLInvoiceProxy = New DLInvoiceProxy(Me.UseMaster, False)
            Dim wReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await wProxy.DLInvoiceLookupItemAsync(Me.InvoiceTransID.Value)
            If (Not wReply.Success) Then
                BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", wReply.ErrorContext, Nothing)
                Return
            End If

            Me.m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {
                        .LKDLInvoiceModel = wReply.Model
                    }
            Me.RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
            Me.RaisePropertyChanged("InvoiceTransID_DisplayName")
            Me.LookupPopulated("InvoiceTransID_DLInvoiceLK")

        End If
    End Function



#End Region

#Region "Child Model Loader"
    Private Async Function LoadStudyItemsChildAsync() As task
        Await Me.LoadStudyItemsAsync()
    End Function

    Private Async Function LoadLookupDLInvoiceChildAsync() As task

        Await Me.LoadLookupDLInvoiceAsync()
        ' Selects the first related invoice in the parent ledger list, or Nothing when there are
        ' none.
        Me.ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = Me.RelatedInvoices.FirstOrDefault

    End Function
#End Region

#Region "Zendevio Journal"
    Private Async Function LoadJournalAsync() As Task
        ' The journal key is the first set value of Booker, Debtor and PupilID; for example Booker
        ' unset and Debtor 42 gives 42, and if all three are unset Value throws.
        Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
    End Function
#End Region

#Region "Lookup Requests"
    ''' <summary>
    ''' These wrappers only forward to the matching Ensure method, so the cache check always
    ''' applies.
    ''' </summary>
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
