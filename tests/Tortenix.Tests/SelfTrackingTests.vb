Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Xunit

' A record read from the database (the context marks it Unchanged) records each edit in its own change
' tracker, so the V4 client can send the record back and the server apply just what changed.
Public Class SelfTrackingTests

    Private Shared Function LoadedCash(Name As String) As tblCash
        Dim Cash As New tblCash With {.CashName = Name}
        Cash.MarkAsUnchanged()
        Return Cash
    End Function

    <Fact>
    Public Sub EditOfLoadedRecordIsModifiedWithOriginalValue()
        Dim Cash As tblCash = LoadedCash("Petty cash")
        Assert.False(Cash.HasChanges)

        Cash.CashName = "Office cash"
        Cash.CashName = "Front desk cash"

        Assert.Equal(ObjectState.Modified, Cash.ChangeTracker.State)
        Assert.Equal("Petty cash", Cash.ChangeTracker.OriginalValues("CashName"))
        Assert.True(Cash.HasChanges)

        Cash.AcceptChanges()
        Assert.Equal(ObjectState.Unchanged, Cash.ChangeTracker.State)
        Assert.Empty(Cash.ChangeTracker.OriginalValues)
    End Sub

    <Fact>
    Public Sub ChildAddedToLoadedRecordIsLinkedAndRecorded()
        Dim Cash As tblCash = LoadedCash("Petty cash")
        Dim Paid As New tblCashPaid With {.Narrative = "Stamps"}

        Cash.tblCashPaids.Add(Paid)

        Assert.Same(Cash, Paid.tblCash)
        Assert.Equal(Cash.Cash, Paid.Cash)
        Assert.True(Paid.ChangeTracker.ChangeTrackingEnabled)
        Assert.Equal(ObjectState.Added, Paid.ChangeTracker.State)
        Assert.Contains(Paid, Cash.ChangeTracker.ObjectsAddedToCollectionProperties("tblCashPaids"))
        ' The parent's own columns are untouched, but the record has changes to send.
        Assert.Equal(ObjectState.Unchanged, Cash.ChangeTracker.State)
        Assert.True(Cash.HasChanges)
    End Sub

    <Fact>
    Public Sub DeletingRecordDetachesAndDeletesItsChildren()
        Dim Cash As tblCash = LoadedCash("Petty cash")
        Dim Paid As New tblCashPaid With {.Narrative = "Stamps"}
        Cash.tblCashPaids.Add(Paid)
        Cash.AcceptChanges()
        Paid.AcceptChanges()

        Cash.MarkAllAsDeleted()

        Assert.Equal(ObjectState.Deleted, Cash.ChangeTracker.State)
        Assert.Equal(ObjectState.Deleted, Paid.ChangeTracker.State)
        Assert.Empty(Cash.tblCashPaids)
        Assert.Contains(Paid, Cash.ChangeTracker.ObjectsRemovedFromCollectionProperties("tblCashPaids"))
    End Sub

    <Fact>
    Public Sub KeyOfTrackedRecordCannotChange()
        Dim Cash As tblCash = LoadedCash("Petty cash")

        Assert.Throws(Of InvalidOperationException)(Sub() Cash.Cash = Guid.NewGuid)
    End Sub

    <Fact>
    Public Sub CloneCarriesTheChangesOverTheWire()
        Dim Cash As tblCash = LoadedCash("Petty cash")
        Cash.CashName = "Office cash"

        Dim Copy As tblCash = CType(Cash.Clone(), tblCash)

        Assert.NotSame(Cash, Copy)
        Assert.Equal("Office cash", Copy.CashName)
        Assert.Equal(ObjectState.Modified, Copy.ChangeTracker.State)
        Assert.Equal("Petty cash", Copy.ChangeTracker.OriginalValues("CashName"))
        Assert.True(Copy.ChangeTracker.ChangeTrackingEnabled)
    End Sub

    ' Where a record links to the same parent type more than once, AddEntityToCollection puts a child into
    ' the link its key names, and leaves the child's other links as they were.
    <Fact>
    Public Sub AddEntityToCollectionUsesTheLinkTheChildsKeyNames()
        Dim Assessment As New tblAssessment
        Dim OtherAssessment As Guid = Guid.NewGuid
        Dim Activity As New tblTeacherActivity With {.FromAssessment = OtherAssessment, .ToAssessment = Assessment.Assessment}
        Assert.True(Assessment.AddEntityToCollection(Activity))
        Assert.Contains(Activity, Assessment.tblTeacherActivityByToAssessment)
        Assert.Empty(Assessment.tblTeacherActivityByFromAssessment)
        Assert.Equal(OtherAssessment, Activity.FromAssessment)

        Dim Expense As New tblExpense
        Dim Accounting As New tblParameterAccounting With {.BankInterestReceivedExp = Expense.Expense}
        Assert.True(Expense.AddEntityToCollection(Accounting))
        Assert.Contains(Accounting, Expense.tblParameterAccountingByBankInterestReceivedExp)
        Assert.Null(Accounting.BankChargesExp)

        Dim Media As New tblMedia
        Dim Section As New tblEventSection With {.EventSectionImage3 = Media.MediaID}
        Dim Partner As New tblEvent With {.Partner2Image = Media.MediaID}
        Assert.True(Media.AddEntityToCollection(Section))
        Assert.True(Media.AddEntityToCollection(Partner))
        Assert.Contains(Section, Media.tblEventSectionByEventSectionImage3)
        Assert.Null(Section.EventSectionImage1)
        Assert.Contains(Partner, Media.tblEventByPartner2Image)
        Assert.Null(Partner.EventImage)
    End Sub

    ' A lookup list from the server is filtered on the client, as the V4 screens do to hide archived rows.
    <Fact>
    Public Sub LookupListFiltersArchivedRows()
        Dim Lookup As New DataObjectLookupBase(Of Tortenix.DataObject.dtoCashLookup)(New List(Of Tortenix.DataObject.dtoCashLookup) From {
            New Tortenix.DataObject.dtoCashLookup With {.ID = Guid.NewGuid, .CashName = "Petty cash", .Archive = False},
            New Tortenix.DataObject.dtoCashLookup With {.ID = Guid.NewGuid, .CashName = "Old float", .Archive = True}})

        Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)

        Dim Rows As List(Of Tortenix.DataObject.dtoCashLookup) = Lookup.GetFilteredLookupList
        Assert.Single(Rows)
        Assert.Equal("Petty cash", Rows(0).CashName)
        Assert.Equal(2, Lookup.LookupList.Count)
    End Sub

End Class
