' Handles tab switching and post-delete cleanup for a debtor shown inside a contact. When the
' selected tab changes, each known tab index sets up the shared pupil activity collection and the
' contact ledger collection, loads what that tab needs for the current debtor, picks a current
' record and refreshes the toolbar. Payment schedules, deposits and debtor activity are fetched
' only on the first visit, tracked by the PaymentSchedulesLoaded, DepositsLoaded and
' DebtorActivityLoaded flags. Ledger lookups and transactions are fetched again on every visit to
' tabs 2 to 4. After a delete, this debtor's category is removed from the parent contact's
' category flags so a later save of the contact drops it.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.Strings
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Converters
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class DebtorViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

    ''' <summary>
    ''' Every branch, including the default, ends by refreshing the toolbar, and every branch except
    ''' Activity sets OnPupilActivityListTab to False.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(ByVal NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 2 ' Accounts

                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Await Me.PupilActivityViewModelCollection.InitViewModelAsync()

                Await Me.ContactLedgerViewModelCollection.LoadLookupsAsync()
                ' This tab passes True where Statement and Payment Schedules pass False.
                ' FirstOrDefault passes Nothing as the current item when FilteredInvoiceList is
                ' empty.
                Await Me.ContactLedgerViewModelCollection.GetLookupTransactionsByDebtorAsync(Me.Debtor, True)
                Await Me.ContactLedgerViewModelCollection.SetCurrentListItemAsync(Me.ContactLedgerViewModelCollection.FilteredInvoiceList.FirstOrDefault())

                Me.ToolbarCoordinator.RefreshToolbarOnce()

            Case 3 ' Statement

                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Await Me.PupilActivityViewModelCollection.InitViewModelAsync()

                Await Me.ContactLedgerViewModelCollection.LoadLookupsAsync()
                Await Me.ContactLedgerViewModelCollection.GetLookupTransactionsByDebtorAsync(Me.Debtor, False)
                ' After the reload, change notifications are raised for the filtered ledger and
                ' the formatted outstanding amount so bindings re-read them. The latest ledger
                ' record is then made current.
                Me.ContactLedgerViewModelCollection.RaisePropertyChanged(NameOf(ContactLedgerViewModelCollection.FilteredLedgerList))
                Me.ContactLedgerViewModelCollection.RaisePropertyChanged(NameOf(ContactLedgerViewModelCollection.OutstandingAmount_Formatted))
                Await Me.ContactLedgerViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.SetCurrentRecord_Latest, True)
                Me.ToolbarCoordinator.RefreshToolbarOnce()

            Case 4 ' Payment Schedules

                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Await Me.PupilActivityViewModelCollection.InitViewModelAsync()

                Await Me.ContactLedgerViewModelCollection.LoadLookupsAsync()
                Await Me.ContactLedgerViewModelCollection.GetLookupTransactionsByDebtorAsync(Me.Debtor, False)

                ' Dont reload the payment schedule collection if its already loaded.
                If Me.PaymentSchedulesLoaded = False Then

                    ' On the first visit only, schedules are loaded for the debtor. Each invoice
                    ' in InvoiceList is then flagged as having its schedule loaded, and the
                    ' schedule list is refreshed without moving its current record.
                    Await Me.ContactLedgerViewModelCollection.PaymentScheduleViewModelCollection.GetLookupByDebtorAsync(Me.Debtor, True)
                    For Each oInvoiceViewModel As DLInvoiceViewModel In ContactLedgerViewModelCollection.InvoiceList
                        oInvoiceViewModel.PaymentScheduleLoaded = True
                    Next
                    Me.ContactLedgerViewModelCollection.PaymentScheduleViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecord_NoChange)

                    Me.PaymentSchedulesLoaded = True
                End If

                ' Statement selects the latest record, while this tab and Fees select the oldest.
                Await Me.ContactLedgerViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.SetCurrentRecord_Oldest, True)
                Me.ToolbarCoordinator.RefreshToolbarOnce()

            Case 1  ' Activity
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True
                Me.PupilActivityViewModelCollection.ShowPupilDetailsInGrid = True
                Me.PupilActivityViewModelCollection.ShowVenueInGrid = True
                Me.PupilActivityViewModelCollection.ShowDebtor = False
                Me.PupilActivityViewModelCollection.ShowPupil = True
                Me.PupilActivityViewModelCollection.ShowAcademicYearFilter = True
                ' The activity grid is filtered to the current debtor. It shows pupil and venue
                ' details but hides the debtor column, since every row belongs to this debtor.
                Me.PupilActivityViewModelCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByDebtor
                ' set the filter key to the current debtor
                Me.PupilActivityViewModelCollection.FilteredKey = Me.Debtor

                If TypeOf Me.RootViewModel Is ContactViewModel Then
                    ' The bitwise And tests whether the root contact's category flags include
                    ' Venue. Any nonzero result converts to True, so for a venue contact the venue
                    ' column is hidden.
                    If (CType(Me.RootViewModel, ContactViewModel).ContactCategory And ContactCategoryEnum.Venue) Then
                        Me.PupilActivityViewModelCollection.ShowVenueInGrid = False
                    End If
                End If

                ' Once activity has been loaded, returning to the tab only refreshes the list and the
                ' toolbar; the load below is skipped.
                If Me.DebtorActivityLoaded Then
                    Me.PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecord_NoChange)
                    Me.ToolbarCoordinator.RefreshToolbarOnce()
                    Exit Select
                End If

                ' Only the first visit reaches this load. Once the flag is set, later visits take
                ' the early Exit Select above and just refresh the list and toolbar.
                Await Me.PupilActivityViewModelCollection.LoadDebtorActivityAsync(Me.Debtor)
                Me.DebtorActivityLoaded = True

                Me.PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecord_NoChange)

                Me.ToolbarCoordinator.RefreshToolbarOnce()

            Case 5 ' Fees

                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
                ' Here the oldest ledger record is selected before InitViewModelAsync and
                ' LoadLookupsAsync run, the reverse of the order used on tabs 3 and 4.
                Await Me.ContactLedgerViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.SetCurrentRecord_Oldest, True)

                Await Me.PupilActivityViewModelCollection.InitViewModelAsync()
                Await Me.ContactLedgerViewModelCollection.LoadLookupsAsync()

                ' Dont reload the deposits collection if its already loaded.
                If Me.DepositsLoaded = False Then
                    ' Deposits are fetched for the debtor once per view model, and the deposit
                    ' list is then refreshed without changing its current record.
                    Await Me.ContactLedgerViewModelCollection.DepositViewModelCollection.GetLookupByDebtorAsync(Me.Debtor, True)
                    Me.ContactLedgerViewModelCollection.DepositViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecord_NoChange)
                    Me.DepositsLoaded = True
                End If

                Me.ToolbarCoordinator.RefreshToolbarOnce()

            ' Any other index, including 0, only clears the activity tab flag and refreshes the
            ' toolbar.
            Case Else
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()

        End Select
    End Function

    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        ' The category is read from LKContactViewModel and written to LKContactModel. And Not
        ' clears only this view model's ContactCategory bits and keeps the others, so a contact
        ' that is also a venue keeps its venue bit.
        If Me.ItemModel.WasDeleted AndAlso TypeOf Me.RootViewModel Is ContactViewModel Then
            ' We need to remove the contact category from contact
            ' defining this 'lkcategory' so that when the contact is saved, it no longer has this category type and its defining DB records are also removed.
            CType(Me.RootViewModel, ContactViewModel).LKContactViewModel.LKContactModel.ContactCategory =
                        CType(Me.RootViewModel, ContactViewModel).LKContactViewModel.ContactCategory And Not Me.ContactCategory

        End If

        ' No reply data is produced, and an empty ServerReplyContext is returned whether or not
        ' the category was changed.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

End Class
