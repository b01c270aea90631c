' Supplies the applicant view model's load routines for lookups and the journal, mostly passing
' the work to base or sibling methods. The invoice lookup also updates the parent collection's
' ledger selection once the base load finishes.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Zendevio.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Core
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

''' <summary>
''' Represents the view model for an audition applicant.
''' </summary>
Public Partial Class AuditionApplicantViewModel


#Region "Implementation of VisualObjectViewModel: Sidebar-Related"

    ''' <summary>
    ''' U T I L   F U N C T I O N : Loads the Lookup First.
    ''' </summary>
    Protected Overrides Async Function LoadLookupDLInvoiceAsync() As Task

        Await MyBase.LoadLookupDLInvoiceAsync()

        ' Runs after the base load so that RelatedInvoices is filled; with no invoices,
        ' FirstOrDefault sets the current ledger view model to Nothing.
        Me.ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = Me.RelatedInvoices.FirstOrDefault()

    End Function

#End Region

    Public Overrides Async Function GetPupilActivityAsync() As Task
        Await MyBase.GetPupilActivityAsync()
    End Function

    Public Overrides Async Function LoadLookupDLAuditionEvidenceAsync() As Task
        ' Calls this class's own LoadLookupAuditionEvidenceAsync rather than the base
        ' implementation.
        Await Me.LoadLookupAuditionEvidenceAsync()
    End Function

    Public Async Function LoadJournalAsync() As Task

        ' The nested If picks Booker, falls back to Debtor, then to PupilID, each time skipping a
        ' Nothing value. The final .Value needs at least one of the three to be set.
        Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)

    End Function

    Public Overrides Async Function LoadLKAuditionTimeSlotAsync() As Task

        Await Me.EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync()

    End Function

    Public Overrides Async Function EnsureBooker_ContactLKLoadedAsync() As Task

        Await MyBase.EnsureBooker_ContactLKLoadedAsync()

    End Function

End Class
