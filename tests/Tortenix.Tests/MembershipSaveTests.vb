Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' A group membership's and a study membership's own save (SaveDataAsync, through the kind's
' UpdateAsync and its proxy) against the data server's stand-in (stubs/DataServer).
<Collection("LocalDatabase")>
Public Class MembershipSaveTests
    Inherits XperiosStandInTests

    Private ReadOnly PupilID As Guid = Guid.NewGuid
    Private ReadOnly ServiceTypeID As Guid = Guid.NewGuid
    Private ReadOnly VATCodeID As Guid = Guid.NewGuid

    Public Sub New()
        MyBase.New("membershipsave", 600000)
    End Sub

    <Fact>
    Public Async Function GroupMembershipSavedOnAPupilsCardIsStored() As Task
        Await PickDatabaseAsync()
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Dim GroupID = Guid.NewGuid
        Dim MemberID = Guid.NewGuid
        Dim Row As New LKGroupMemberModel With {.GroupMemberID = MemberID}
        Dim Member As New GroupMemberViewModel(Card.PupilActivityViewModelCollection, True, New GroupMemberModel With {.GroupMemberID = MemberID, .PupilID = PupilID, .ServiceType = ServiceTypeID, .Status = "A", .VATCode = VATCodeID},
                                               New LKGroupMemberViewModel With {.LKGroupMemberModel = Row})
        ' The new membership's group is picked on the card.
        Member.GroupID = GroupID

        Dim Saved = Await Member.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Member.Modified)
        Using Proxy As New GroupMemberProxy
            Dim Stored = Assert.Single((Await Proxy.GetGroupMemberModelListByPupilIDAsync(PupilID)).ModelList)
            Assert.Equal(New Guid?(GroupID), Stored.GroupID)
            Assert.Equal("A", Stored.Status)
        End Using
        ' The card's row shows the membership as saved.
        Assert.Equal("A", Row.Status)
        Assert.Equal(New Guid?(GroupID), Row.GroupID)
    End Function

    <Fact>
    Public Async Function StudyMembershipSavedOnAPupilsCardIsStored() As Task
        Await PickDatabaseAsync()
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Dim StudyID = Guid.NewGuid
        Dim Member As New StudyMemberViewModel(Card.PupilActivityViewModelCollection, True, New StudyMemberModel With {.StudyMember = Guid.NewGuid, .Study = StudyID, .PupilID = PupilID, .ServiceType = ServiceTypeID, .Status = "A", .VATCode = VATCodeID})

        Dim Saved = Await Member.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Member.Modified)
        Using Proxy As New StudyMemberProxy
            Dim Stored = Assert.Single((Await Proxy.GetStudyMemberModelListByPupilIDAsync(PupilID)).ModelList)
            Assert.Equal(New Guid?(StudyID), Stored.Study)
            Assert.Equal("A", Stored.Status)
        End Using
    End Function

End Class
