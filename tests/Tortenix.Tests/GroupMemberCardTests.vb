Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports Xunit

' A group membership's card fields read from its lookups (the earlier membership's, the term
' invoice lines'), against the data server's stand-in and the local lookup store.
<Collection("LocalDatabase")>
Public Class GroupMemberCardTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("groupmembercard", 800000)
    End Sub

    Private Shared Function NewMember(Model As GroupMemberModel) As GroupMemberViewModel
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Return New GroupMemberViewModel(Card.PupilActivityViewModelCollection, True, Model, New LKGroupMemberViewModel With {.LKGroupMemberModel = New LKGroupMemberModel With {.GroupMemberID = Model.GroupMemberID}})
    End Function

    <Fact>
    Public Async Function NewMemberReadsTheFieldsOfItsEarlierMembershipAndTermLinesAsEmpty() As Task
        Await PickDatabaseAsync()
        Dim Member = NewMember(New GroupMemberModel With {.GroupMemberID = Guid.NewGuid, .Status = "A"})

        Assert.Equal(Guid.Empty, Member.ProgressedFrom_VATCode)
        Assert.Equal(Guid.Empty, Member.ProgressedFrom_ServiceType)
        Assert.Equal(Guid.Empty, Member.ProgressedFrom_GroupID)
        Assert.Equal(CByte(0), Member.ProgressedFrom_ServiceTypeCategory)
        Assert.False(Member.ProgressedFrom_UseOfferProcess)
        Assert.Equal(Date.MinValue, Member.ProgressedFrom_ApplicationDateTime)
        Assert.Equal(0D, Member.ProgressedFrom_Bursary1Amt + Member.ProgressedFrom_Bursary2Amt + Member.ProgressedFrom_Discount)
        ' Nor a first or second term invoice line.
        Assert.Equal(0D, Member.Term1InvoiceLineID_PaidValue + Member.Term2InvoiceLineID_PaidValue + Member.Term1InvoiceLineID_GoodsValue + Member.Term1InvoiceLineID_UnitCharge + Member.Term2InvoiceLineID_Cost + Member.Term2InvoiceLineID_VATValue)
        Assert.Equal(Guid.Empty, Member.Term1InvoiceLineID_LedgerCode)
        Assert.Equal(Guid.Empty, Member.Term2InvoiceLineID_TransID)
        Assert.Equal(0, Member.Term2InvoiceLineID_TransLineNo)
        Assert.Equal(CByte(0), Member.Term2InvoiceLineID_SourceType)
        Assert.Equal(0.0F, Member.Term2InvoiceLineID_MultiDiscountValue)
    End Function

    <Fact>
    Public Async Function Term2LineLoadFinishingAfterTheLineIsChangedKeepsTheNewLine() As Task
        Await PickDatabaseAsync()
        Dim First As New DLInvoiceLineModel With {.TransLineID = Guid.NewGuid}
        Dim Second As New DLInvoiceLineModel With {.TransLineID = Guid.NewGuid}
        Using Proxy As New DLInvoiceLineProxy
            Dim Validated = Proxy.ValidateLocalTable()
            Assert.True(Validated.Success, Validated.ErrorContext?.Message)
            Dim Synced = Await Proxy.UpdateDLInvoiceLineListToSyncAsync(True, {First, Second}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Dim Member = NewMember(New GroupMemberModel With {.GroupMemberID = Guid.NewGuid, .Status = "A", .Term2InvoiceLineID = First.TransLineID})

        ' The first line's load starts while the local database is busy (another reader holds
        ' its connections), and the user picks the second line before that load finishes.
        Threading.Monitor.Enter(LocalDatabase.DatabaseConnectionLock)
        Try
            Assert.Null(Member.Term2InvoiceLineID_DLInvoiceLineLK)
            Threading.Thread.Sleep(1000)
            Member.Term2InvoiceLineID = Second.TransLineID
        Finally
            Threading.Monitor.Exit(LocalDatabase.DatabaseConnectionLock)
        End Try
        ' The first line's load, free again, finishes within moments.
        Dim Deadline = Date.Now.AddSeconds(3)
        Do Until Member.Term2InvoiceLineID <> Second.TransLineID OrElse Date.Now > Deadline
            Await Task.Delay(50)
        Loop
        Assert.Equal(New Guid?(Second.TransLineID), Member.Term2InvoiceLineID)
        ' The card then shows the second line.
        Deadline = Date.Now.AddSeconds(10)
        Do Until Member.Term2InvoiceLineID_DLInvoiceLineLK?.ID = Second.TransLineID OrElse Date.Now > Deadline
            Await Task.Delay(100)
        Loop
        Assert.Equal(Second.TransLineID, Member.Term2InvoiceLineID_DLInvoiceLineLK?.ID)
    End Function

End Class
