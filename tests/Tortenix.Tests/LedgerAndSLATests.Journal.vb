Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' A ledger journal entry opened again from the row the ledger list builds it from
' (DLJournalViewModel.GetItemAsync, over LoadDataAsync), after it was saved from its own view model,
' with LedgerAndSLATests' set-up.
Partial Public Class LedgerAndSLATests

    <Fact>
    Public Async Function JournalEntrySavedIsOpenedAgainFromItsLedgerRow() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Entry As New DLJournalViewModel(Nothing, False, New DLJournalModel With {.TransID = Guid.NewGuid, .TransNo = 3, .Debtor = Guid.NewGuid, .Narrative = "Balance brought forward", .TransValue = 25D}, Nothing, False)
        Dim Saved = Await Entry.UpdateItemAsync()
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Entry.Modified)

        Dim Row As New LKDLJournalViewModel With {.LKDLJournalModel = New LKDLJournalModel With {.TransID = Entry.TransID}}
        Dim Opened As New DLJournalViewModel(Nothing, False, Nothing, Row, False)
        Dim Loaded = Await Opened.EnsureItemLoadedAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.NotNull(Opened.ItemModel)
        Assert.Equal("Balance brought forward", Opened.Narrative)
        Assert.Equal(25D, Opened.TransValue)
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

End Class
