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

' The activity cards' loads: a group member's start date defined through its own command (the
' member lookup's ExecuteGlobalCommandAsync), a hire's remission evidence, a study member's and a
' tuition application's item loads, and a teacher opened through its contact card; 013's view models
' against the data server's stand-in (stubs/DataServer), the picked database set up as
' DatabaseManagerViewModel leaves it (as TeacherCourseTests does).
<Collection("LocalDatabase")>
Public Class ActivityStartDateTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("startdate", 500000)
    End Sub

    ''' <summary>
    ''' One pass of the sync loop the console starts, stopped as CloseDatabaseAsync stops it: the
    ''' server's rows come into the local database the lookups read.
    ''' </summary>
    Private Async Function SyncOnceAsync() As Task
        Dim Before = LocalDatabase.GetLastSyncDateTime().ReplyObject
        LocalDatabase.CancellationTokenSource = New Threading.CancellationTokenSource
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Dim Deadline = Date.Now.AddSeconds(60)
        Do Until LocalDatabase.GetLastSyncDateTime().ReplyObject > Before AndAlso Not LocalDatabase.SyncInProgress
            Assert.True(Date.Now < Deadline, "The sync did not finish")
            If Syncing.IsCompleted Then Assert.Fail("The sync loop ended: " & If(Syncing.IsFaulted, Syncing.Exception.ToString, Syncing.Result.ErrorContext?.Message))
            Await Task.Delay(100)
        Loop
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Syncing
    End Function

    ''' <summary>
    ''' A contact card as the console opens one: the root of its activity and diary lists.
    ''' </summary>
    Private Shared Function NewContactCard() As ContactViewModel
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Return Contact
    End Function

    <Fact>
    Public Async Function GroupMembersStartDateIsDefinedThroughItsCommand() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim MemberID = Guid.NewGuid
        Using Proxy As New DiaryProxy
            Dim Saved = Await Proxy.UpdateDiaryModelAsync(New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = MemberID, .ContactCategory = XperiosEnums.ContactCategoryEnum.Pupil, .ActivityPlanYear = Guid.NewGuid, .StartDateTime = New Date(2025, 10, 13, 16, 0, 0), .Subject = "Choir"})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Activities = NewContactCard().PupilActivityViewModelCollection
        Dim Member As New GroupMemberViewModel(Activities, True, New GroupMemberModel With {.GroupMemberID = MemberID, .Status = "A", .StartDate = New Date(2025, 10, 6)},
                                               New LKGroupMemberViewModel With {.LKGroupMemberModel = New LKGroupMemberModel With {.GroupMemberID = MemberID, .Status = "A"}})

        Dim Reply = Await Member.DefineEditStartDateAsync()

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal(New Date(2025, 10, 6), Member.NewStartDate)
        Assert.Equal(New Date?(New Date(2025, 9, 1)), Member.StartDateFrom)
        Assert.Equal(New Date?(New Date(2026, 8, 31)), Member.StartDateTo)
        Assert.Equal({"Choir"}, Member.PupilDiaryViewModels.Select(Function(x) x.Subject).ToArray())
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function HireLoadsItsOwnRemissionEvidence() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim HireID = Guid.NewGuid
        Using Proxy As New RemissionEvidenceProxy
            For Each Evidence In {New RemissionEvidenceModel With {.RemissionEvidence = Guid.NewGuid, .HireID = HireID, .RemissionEvidenceDsc = "Benefit letter", .DateEvidenceProvided = Date.Today},
                                  New RemissionEvidenceModel With {.RemissionEvidence = Guid.NewGuid, .HireID = Guid.NewGuid, .RemissionEvidenceDsc = "Another hire's", .DateEvidenceProvided = Date.Today}}
                Dim Saved = Await Proxy.UpdateRemissionEvidenceModelAsync(Evidence)
                Assert.True(Saved.Success, Saved.ErrorContext?.Message)
            Next
        End Using
        Dim Hire As New HireViewModel(Nothing, False, New HireModel With {.HireID = HireID, .ServiceType = Guid.NewGuid})

        Dim Reply = Await Hire.LoadHireRemissionEvidenceAsync()

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal({"Benefit letter"}, Hire.RemissionEvidenceViewModelCollection.VmList.Select(Function(x) x.ItemModel.RemissionEvidenceDsc).ToArray())
    End Function

    <Fact>
    Public Async Function StudyMemberLoadsItsStudyByItsKey() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Study As New StudyModel With {.Study = Guid.NewGuid, .StudyDsc = "Music theory", .StudyCode = "MT1", .ServiceType = Guid.NewGuid, .AcademicYear = Guid.NewGuid}
        Dim Enrolment As New StudyMemberModel With {.StudyMember = Guid.NewGuid, .Study = Study.Study}
        Using Proxy As New StudyProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateStudyToSyncAsync(True, Study)).Success)
        End Using
        Dim Member As New StudyMemberViewModel(Nothing, False, Enrolment, New LKStudyMemberViewModel With {.LKStudyMemberModel = New LKStudyMemberModel With {.StudyMember = Enrolment.StudyMember, .Study = Study.Study}})

        Dim Reply = Await Member.EnsurePupilActivityItemLoadedAsync()

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal("Music theory", Member.LKStudyViewModel.StudyDsc)
    End Function

    <Fact>
    Public Async Function TeacherOpenedThroughItsContactCardLoadsAndSaves() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim ContactID = Guid.NewGuid
        Using Proxy As New TeacherProxy
            Dim Saved = Await Proxy.UpdateTeacherModelAsync(New TeacherModel With {.TeacherID = ContactID, .DateStarted = New Date(2020, 9, 1), .PayReference = "T200"})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New TeacherProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
        End Using
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKTeacherViewModelCollection}
        Dim Contact = NewContactCard()
        ' As CreateContactCategoryTypeViewModels makes the contact's teacher card and LoadTeacherAsync
        ' reads it.
        Dim Card As New TeacherViewModel(False, Contact, Contact, False) With {.ContactViewModel = Contact, .ID = ContactID}
        Card.InitialiseViewModel()
        Dim Loaded = Await Card.GetItemAsync(-1)
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)

        Card.PayReference = "T201"
        Dim Saved2 = Await Card.SaveDataAsync()

        Assert.True(Saved2.Success, Saved2.ErrorContext?.Message)
        Using Proxy As New TeacherProxy
            Assert.Equal("T201", (Await Proxy.GetTeacherModelAsync(ContactID, 0, False)).Model.PayReference)
        End Using
        Assert.Empty(Platform.Errors)
    End Function

End Class
