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

' TuitionApplicantViewModel: a transferred application shows the application it
' was transferred from (.47.2 TransferedFrom_TuitionApplicantLK, its select run in the background),
' an application in activity draws its plan's calendar from its diary (.52.2 LoadDiaryAsync), and
' one whose remission asks for evidence loads it (.52.2 LoadTuitionApplicantRemissionEvidenceAsync)
' and, with no service type stored, reads and takes one (.5 ServiceType),
' through 013's TuitionApplicantViewModel against the data server's stand-in (stubs/DataServer), the
' picked database set up as DatabaseManagerViewModel leaves it.
<Collection("LocalDatabase")>
Public Class TuitionApplicationCardTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("transfer", 500000)
    End Sub

    <Fact>
    Public Async Function ATransferredApplicationShowsTheApplicationItWasTransferredFrom() As Task
        Await PickDatabaseAsync()
        Dim Earlier As New TuitionApplicantModel With {.TuitionApplicant = Guid.NewGuid, .PupilID = Guid.NewGuid, .ServiceType = Guid.NewGuid, .VenueContactID = Guid.NewGuid, .Activity = Guid.NewGuid, .Status = "T", .Notes = "Moved to the Thursday group"}
        ' The earlier application in the cache, with the venue, service and activity its lookup joins, as a sync leaves them.
        CreateLocalTables()
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactToSyncAsync(True, New ContactModel With {.ContactID = Earlier.VenueContactID, .ContactName = "Hill Street Primary", .ContactCategory = XperiosEnums.ContactCategoryEnum.School})).Success)
        End Using
        Using Proxy As New ServiceTypeProxy
            Assert.True((Await Proxy.UpdateServiceTypeToSyncAsync(True, New ServiceTypeModel With {.ServiceType = Earlier.ServiceType, .ServiceTypeDsc = "School tuition"})).Success)
        End Using
        Using Proxy As New ActivityProxy
            Assert.True((Await Proxy.UpdateActivityToSyncAsync(True, New ActivityModel With {.Activity = Earlier.Activity, .ActivityDsc = "Violin"})).Success)
        End Using
        Using Proxy As New TuitionApplicantProxy
            Dim Saved = Await Proxy.UpdateTuitionApplicantToSyncAsync(True, Earlier)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Applications As New TuitionApplicantViewModelCollection(Contact, Contact, False)
        Dim Card As New TuitionApplicantViewModel(Applications, True, New TuitionApplicantModel With {.TuitionApplicant = Guid.NewGuid, .PupilID = Earlier.PupilID, .Status = "A", .TransferedFrom = Earlier.TuitionApplicant, .ObjectState = DataEnums.ObjectStateEnum.Unchanged})
        Dim Held As New TaskCompletionSource(Of Boolean)
        AddHandler Card.PropertyChanged, Sub(sender, e)
                                             If e.PropertyName = NameOf(TuitionApplicantViewModel.TransferedFrom_TuitionApplicantLK) Then Held.TrySetResult(True)
                                         End Sub

        ' The first read starts the lookup's select in the background; the bindings are told once it is held.
        Dim FirstRead = Card.TransferedFrom_TuitionApplicantLK
        Assert.Same(Held.Task, Await Task.WhenAny(Held.Task, Task.Delay(20000)))

        Assert.Equal(Earlier.TuitionApplicant, Card.TransferedFrom_TuitionApplicantLK.ID)
        Assert.Equal("Moved to the Thursday group", Card.TransferedFrom_Notes)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function AnApplicationInActivityDrawsItsPlansCalendarFromItsDiary() As Task
        Await PickDatabaseAsync()
        CreateLocalTables()
        Dim ApplicantID = Guid.NewGuid
        Dim PlanYear = Guid.NewGuid
        Dim AcademicYear = Guid.NewGuid
        ' A term week (Monday 8 to Friday 12 September) with two lessons of the plan and one other entry.
        Dim Lessons = {New Date(2025, 9, 8, 16, 0, 0), New Date(2025, 9, 9, 16, 0, 0)}.Select(Function(d, i) New DiaryModel With {.Owner = ApplicantID, .TuitionApplicant = ApplicantID, .ActivityPlanYear = PlanYear, .SessionNo = i + 1, .StartDateTime = d, .DiaryEntryType = DiaryModel.DiaryEntryTypeEnum.ScheduledTuitionApplicant}).ToList
        Dim Other As New DiaryModel With {.Owner = ApplicantID, .ActivityPlanYear = PlanYear, .StartDateTime = New Date(2025, 9, 11, 10, 0, 0), .DiaryEntryType = DiaryModel.DiaryEntryTypeEnum.OtherEntries}
        Using Proxy As New DiaryProxy
            Dim Saved = Await Proxy.UpdateDiaryListToSyncAsync(True, Lessons.Concat({Other}).ToList)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Applications As New TuitionApplicantViewModelCollection(Contact, Contact, False)
        Applications.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel) From {New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = New LKAcademicYearTermModel With {
            .AcademicYearTerm = Guid.NewGuid, .AcademicYear = AcademicYear, .TermNo = 1, .FromDate = New Date(2025, 9, 8), .ToDate = New Date(2025, 9, 12)}}}
        Dim Card As New TuitionApplicantViewModel(Applications, True, New TuitionApplicantModel With {.TuitionApplicant = ApplicantID, .AcademicYear = AcademicYear, .Status = "A", .ObjectState = DataEnums.ObjectStateEnum.Unchanged})

        Dim Drawn = Await Card.LoadDiaryAsync(PlanYear)

        Assert.True(Drawn.Success, Drawn.ErrorContext?.Message)
        ' The calendar draws the two lesson days of the term week.
        Assert.Equal(2, Card.TuitionApplicantModel.Diary_ActivityPlanN_Calendar_List.Count)
        Assert.All(Card.TuitionApplicantModel.Diary_ActivityPlanN_Calendar_List, Sub(x) Assert.False(x.Weekend))
        Assert.False(Card.DisplayProgressIcon)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function AnApplicationWhoseRemissionAsksForEvidenceLoadsItsEvidence() As Task
        Await PickDatabaseAsync()
        Dim ApplicantID = Guid.NewGuid
        Using Proxy As New RemissionEvidenceProxy
            For Each Evidence In {New RemissionEvidenceModel With {.RemissionEvidence = Guid.NewGuid, .TuitionApplicant = ApplicantID, .RemissionEvidenceDsc = "Benefit letter", .DateEvidenceProvided = Date.Today},
                                  New RemissionEvidenceModel With {.RemissionEvidence = Guid.NewGuid, .TuitionApplicant = Guid.NewGuid, .RemissionEvidenceDsc = "Another application's", .DateEvidenceProvided = Date.Today}}
                Dim Saved = Await Proxy.UpdateRemissionEvidenceModelAsync(Evidence)
                Assert.True(Saved.Success, Saved.ErrorContext?.Message)
            Next
        End Using
        Dim Remission As New LKRemissionModel With {.Remission = Guid.NewGuid, .RemissionDsc = "Free school meals", .RequestEvidence = True}
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Applications As New TuitionApplicantViewModelCollection(Contact, Contact, False)
        Applications.RemissionLK = New List(Of LKRemissionViewModel) From {New LKRemissionViewModel With {.LKRemissionModel = Remission}}
        Dim Card As New TuitionApplicantViewModel(Applications, True, New TuitionApplicantModel With {.TuitionApplicant = ApplicantID, .Remission = Remission.Remission, .Status = "A", .ObjectState = DataEnums.ObjectStateEnum.Unchanged})

        Dim Loaded = Await Card.LoadTuitionApplicantRemissionEvidenceAsync()

        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal({"Benefit letter"}, Card.RemissionEvidenceViewModelCollection.VmList.Select(Function(x) x.ItemModel.RemissionEvidenceDsc).ToArray())
        ' The record has no service type yet: it reads as the empty one, and one can be chosen.
        Assert.Equal(Guid.Empty, Card.ServiceType)
        Card.ServiceType = Guid.NewGuid
        Assert.Empty(Platform.Errors)
    End Function

    ' An application line with an audition slot and a first contact shows both (ApplicationLineViewModel.18
    ' AuditionTimeSlot_AuditionTimeSlotLK and Contact1ID_ContactLK): the first read looks them up in the
    ' background and the bindings are told once each is held.
    <Fact>
    Public Async Function AnApplicationLineShowsItsAuditionSlotAndContact() As Task
        Await PickDatabaseAsync()
        CreateLocalTables()
        Dim Slot As New AuditionTimeSlotModel With {.AuditionTimeSlot = Guid.NewGuid, .Audition = Guid.NewGuid, .SlotTime = New Date(2025, 10, 6, 9, 30, 0), .Duration = 20}
        Using Proxy As New AuditionTimeSlotProxy
            Dim Saved = Await Proxy.UpdateAuditionTimeSlotToSyncAsync(True, Slot)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Parent As New ContactModel With {.ContactID = Guid.NewGuid, .ContactName = "Ann Lee", .Individual = True}
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactToSyncAsync(True, Parent)).Success)
        End Using
        Dim Lines As New ApplicationLineViewModelCollection(Nothing, Nothing, Nothing, False)
        Dim Line As New ApplicationLineViewModel(Lines, True, New ApplicationLineModel With {.ApplicationID = Guid.NewGuid, .AuditionTimeSlot = Slot.AuditionTimeSlot, .Contact1ID = Parent.ContactID})
        Dim SlotHeld As New TaskCompletionSource(Of Boolean)
        Dim ContactHeld As New TaskCompletionSource(Of Boolean)
        AddHandler Line.PropertyChanged, Sub(sender, e)
                                             If e.PropertyName = NameOf(ApplicationLineViewModel.AuditionTimeSlot_AuditionTimeSlotLK) Then SlotHeld.TrySetResult(True)
                                             If e.PropertyName = NameOf(ApplicationLineViewModel.Contact1ID_ContactLK) Then ContactHeld.TrySetResult(True)
                                         End Sub

        Dim FirstSlot = Line.AuditionTimeSlot_AuditionTimeSlotLK
        Dim FirstContact = Line.Contact1ID_ContactLK
        Dim Both = Task.WhenAll(SlotHeld.Task, ContactHeld.Task)
        Assert.Same(Both, Await Task.WhenAny(Both, Task.Delay(20000)))

        Assert.Equal(Slot.AuditionTimeSlot, Line.AuditionTimeSlot_AuditionTimeSlotLK.ID)
        Assert.Equal(Slot.SlotTime, Line.AuditionTimeSlot_SlotTime)
        Assert.Equal("Ann Lee", Line.Contact1ID_ContactName)
        Assert.Empty(Platform.Errors)
    End Function

End Class
