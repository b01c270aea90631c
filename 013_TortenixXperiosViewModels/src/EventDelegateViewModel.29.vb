' Partial-class handlers that start the delegate's lookup loads, invoice selection and journal
' load as async subs that callers cannot await, plus the EventViewModel property with change
' notification.
Imports System.Data.Common
Imports Tortenix.Core
Imports Tortenix.Core.Services
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.EventDelegate
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.EventDelegate
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Partial Class EventDelegateViewModel

#Region "Journal Handlings"

    Private Async Sub EnsurePupilLookupLoaded()
        Await EnsurePupilID_PupilLKLoadedAsync()
    End Sub

    Private Async Sub LoadRelatedInvoices()
        Dim _sr = Await LoadLookupDLInvoiceAsync()
        ' After the invoice lookup loads, the ledger's current list view model becomes the first
        ' related invoice, or Nothing when there are none.
        ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = RelatedInvoices.FirstOrDefault
    End Sub

    Private Async Sub LoadJournal()
        ' The journal key is the first non-Nothing of Booker, Debtor and PupilID, checked in that
        ' order.
        Await ProcessLoadJournalAsync(If(Booker, If(Debtor, PupilID)).Value)
    End Sub

    Private Async Sub EnsureBookerLookupLoaded()
        Await EnsureBooker_ContactLKLoadedAsync()
    End Sub

#End Region

    ''' <summary>
    ''' The event this delegate belongs to, fetched once when the activity is opened.
    ''' </summary>
    Private m_EventViewModel As EventViewModel
    Public Property EventViewModel As EventViewModel
        Get
            Return m_EventViewModel
        End Get
        Set(value As EventViewModel)
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_EventViewModel, value) Then
                RaisePropertyChanged("EventViewModel")
            End If
        End Set
    End Property

End Class
