Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' A group membership's card fields read from its lookups (the earlier membership's), against the
' data server's stand-in.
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
    Public Async Function MemberWithNoEarlierMembershipReadsEmptyProgressedFromFields() As Task
        Await PickDatabaseAsync()
        Dim Member = NewMember(New GroupMemberModel With {.GroupMemberID = Guid.NewGuid, .Status = "A"})

        Assert.Equal(Guid.Empty, Member.ProgressedFrom_VATCode)
        Assert.Equal(Guid.Empty, Member.ProgressedFrom_ServiceType)
        Assert.Equal(Guid.Empty, Member.ProgressedFrom_GroupID)
        Assert.Equal(CByte(0), Member.ProgressedFrom_ServiceTypeCategory)
        Assert.False(Member.ProgressedFrom_UseOfferProcess)
        Assert.Equal(Date.MinValue, Member.ProgressedFrom_ApplicationDateTime)
        Assert.Equal(0D, Member.ProgressedFrom_Bursary1Amt + Member.ProgressedFrom_Bursary2Amt + Member.ProgressedFrom_Discount)
    End Function

End Class
