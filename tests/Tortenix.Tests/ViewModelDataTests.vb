Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' 013's view models against the data server's stand-in (stubs/DataServer, in process on a free
' 127.0.0.1 port): the sync manager fills the local cache, a lookup collection lists it, and a
' record card loads and saves through its proxy. The state a picked database leaves (customer,
' keys, open local cache) is set up as DatabaseManagerViewModel sets it.
<Collection("LocalDatabase")>
Public Class ViewModelDataTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("vmdata", 200000)
    End Sub

    ''' <summary>
    ''' One pass of the sync loop the console starts, stopped as CloseDatabaseAsync stops it.
    ''' </summary>
    Private Async Function SyncOnceAsync() As Task
        Dim Before = LocalDatabase.GetLastSyncDateTime().ReplyObject
        LocalDatabase.CancellationTokenSource = New CancellationTokenSource
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Shown = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        Dim Progress As New Concurrent.ConcurrentQueue(Of String)
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete) Progress.Enqueue(TableProgress))
        Dim Deadline = Date.Now.AddSeconds(60)
        Do Until LocalDatabase.GetLastSyncDateTime().ReplyObject > Before AndAlso Not LocalDatabase.SyncInProgress
            Dim State = Shown.CurrentProcess & " | " & String.Join("; ", Progress) & " | " & String.Join("; ", Shown.ListNotifications.Select(Function(n) n.NotificationDsc))
            Assert.True(Date.Now < Deadline, "The sync did not finish: " & State)
            If Syncing.IsCompleted Then Assert.Fail("The sync loop ended: " & If(Syncing.IsFaulted, Syncing.Exception.ToString, Syncing.Result.ErrorContext?.Message) & " | " & State)
            Await Task.Delay(100)
        Loop
        Assert.Empty(Shown.ListNotifications.Select(Function(n) n.NotificationDsc))
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Syncing
    End Function

    Private Shared Async Function SaveOnServerAsync(ParamArray Reasons As CreditReasonModel()) As Task
        Using Proxy As New CreditReasonProxy
            Dim Saved = Await Proxy.UpdateCreditReasonModelListAsync(Reasons.ToList())
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
    End Function

    <Fact>
    Public Async Function LookupListsTheRowsTheSyncBroughtFromTheServer() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Await SaveOnServerAsync(New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Teacher absent"},
                                New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Lesson cancelled"},
                                New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Old reason", .Archive = True})

        Await SyncOnceAsync()

        Dim Lookup As New LKCreditReasonViewModelCollection
        Dim Loaded = Await Lookup.LoadLookupItemsAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal({"Lesson cancelled", "Old reason", "Teacher absent"}, Lookup.VMLK.Select(Function(x) x.CreditReasonDsc).ToArray())
        ' The list shown leaves archived rows out.
        Assert.Equal({"Lesson cancelled", "Teacher absent"}, Lookup.VMFilteredLK.Select(Function(x) x.CreditReasonDsc).ToArray())
    End Function

    <Fact>
    Public Async Function ReloadedLookupKeepsTheCurrentRowSelected() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Rows = {New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Teacher absent"},
                    New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Lesson cancelled"}}.ToList()
        Using Proxy As New CreditReasonProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateCreditReasonListToSyncAsync(True, Rows)).Success)
        End Using
        Dim Lookup As New LKCreditReasonViewModelCollection
        Assert.True((Await Lookup.LoadLookupItemsAsync()).Success)
        Await Lookup.SetCurrentLKViewModelAsync(Lookup.VMLK.Single(Function(x) x.CreditReasonDsc = "Teacher absent"))

        Assert.True((Await Lookup.LoadLookupItemsAsync()).Success)

        Dim Current = Assert.Single(Lookup.VMLK, Function(x) x.IsCurrent)
        Assert.Equal("Teacher absent", Current.CreditReasonDsc)
        Assert.Same(Current, Lookup.CurrentLKModel)
    End Function

    <Fact>
    Public Async Function RecordCardSavesAChangedFieldToTheServer() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Reason As New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Lesson cancelled"}
        Await SaveOnServerAsync(Reason)
        ' The console's record-card container, as DisplayRecordCardView sets it up.
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKCreditReasonViewModelCollection}

        Dim Card As New CreditReasonViewModel
        Card.SetDisplayContainerViewModel(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel)
        Dim Opened = Await Card.GetItemAsync(Reason.CreditReason)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Assert.Equal("Lesson cancelled", Card.CreditReasonDsc)

        Card.CreditReasonDsc = "Lesson cancelled by school"
        Dim Saved = Await Card.SaveDataAsync()
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Card.Modified)

        Dim Fresh As New CreditReasonViewModel
        Assert.True((Await Fresh.GetItemAsync(Reason.CreditReason)).Success)
        Assert.Equal("Lesson cancelled by school", Fresh.CreditReasonDsc)
    End Function

    <Fact>
    Public Async Function SyncBringsARowChangedOnTheServerIntoTheCache() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Reason As New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Teacher absent"}
        Await SaveOnServerAsync(Reason)
        Await SyncOnceAsync()

        Reason.CreditReasonDsc = "Teacher ill"
        Reason.MarkAsModified()
        Await SaveOnServerAsync(Reason)
        Using Proxy As New CreditReasonProxy
            Assert.Equal("Teacher absent", (Await Proxy.CreditReasonLookupItemAsync(Reason.CreditReason)).Model.CreditReasonDsc)
        End Using

        Await SyncOnceAsync()

        Using Proxy As New CreditReasonProxy
            Dim Cached = Await Proxy.CreditReasonLookupItemAsync(Reason.CreditReason)
            Assert.True(Cached.Success, Cached.ErrorContext?.Message)
            Assert.Equal("Teacher ill", Cached.Model.CreditReasonDsc)
        End Using
    End Function

    ' A card whose before-update user code refuses the save.
    Private Class RefusedActivityCategoryViewModel
        Inherits ActivityCategoryViewModel
        Public Overrides Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
            Return Task.FromResult(New ServerReplyContext(False))
        End Function
    End Class

    ' A change that the card's before-update user code refuses is not saved.
    <Fact>
    Public Async Function ARefusedActivityCategoryChangeIsNotSaved() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Stored As New ActivityCategoryModel With {.ActivityCategory = Guid.NewGuid, .ActivityCategoryDsc = "Strings"}
        Using Proxy As New ActivityCategoryProxy
            Assert.True((Await Proxy.UpdateActivityCategoryModelAsync(Stored)).Success)
        End Using
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKActivityCategoryViewModelCollection}
        Dim Card As New RefusedActivityCategoryViewModel
        Card.SetDisplayContainerViewModel(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel)
        Assert.True((Await Card.GetItemAsync(Stored.ActivityCategory)).Success)

        Card.ActivityCategoryDsc = "Strings and brass"
        Dim Saved = Await Card.SaveDataAsync()

        Assert.False(Saved.Success)
        Using Proxy As New ActivityCategoryProxy
            Assert.Equal("Strings", (Await Proxy.GetActivityCategoryModelAsync(Stored.ActivityCategory)).Model.ActivityCategoryDsc)
        End Using
    End Function

    ' The same for a business type card.
    Private Class RefusedBusinessTypeViewModel
        Inherits BusinessTypeViewModel
        Public Overrides Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
            Return Task.FromResult(New ServerReplyContext(False))
        End Function
    End Class

    <Fact>
    Public Async Function ARefusedBusinessTypeChangeIsNotSaved() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Stored As New BusinessTypeModel With {.BusinessType = Guid.NewGuid, .BusinessTypeDsc = "Retail"}
        Using Proxy As New BusinessTypeProxy
            Assert.True((Await Proxy.UpdateBusinessTypeModelAsync(Stored)).Success)
        End Using
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKBusinessTypeViewModelCollection}
        Dim Card As New RefusedBusinessTypeViewModel
        Card.SetDisplayContainerViewModel(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel)
        Assert.True((Await Card.GetItemAsync(Stored.BusinessType)).Success)

        Card.BusinessTypeDsc = "Wholesale"
        Dim Saved = Await Card.SaveDataAsync()

        Assert.False(Saved.Success)
        Using Proxy As New BusinessTypeProxy
            Assert.Equal("Retail", (Await Proxy.GetBusinessTypeModelAsync(Stored.BusinessType)).Model.BusinessTypeDsc)
        End Using
    End Function

    ' A plan year whose diary could not be read (its cache table not yet made by the sync) reads
    ' it when asked again.
    <Fact>
    Public Async Function APlanYearReadsItsDiaryAfterAFailedRead() As Task
        Await PickDatabaseAsync()
        For Each Table In {"ActivityPlanYear", "ActivityPlan", "TuitionApplicant", "Subject", "EventDelegate", "GroupMember", "Contact", "ActivityRate"}
            Dim Proxy = ProxyHelper.GetProxyInstance(Table)
            Assert.True(CType(CType(ProxyHelper.GetProxyGetValidateMethod(Table), Reflection.MethodInfo).Invoke(Proxy, Nothing), ServerReplyContext).Success, Table)
        Next
        Dim PlanID = Guid.NewGuid, PlanYearID = Guid.NewGuid
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Plan As New ActivityPlanViewModel(Contact.ActivityPlanViewModelCollection, True, New ActivityPlanModel With {.ActivityPlan = PlanID}, Nothing, False)
        Dim Year As New ActivityPlanYearViewModel(Plan.ActivityPlanYearViewModelCollection, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = New LKActivityPlanYearModel With {.ActivityPlanYear = PlanYearID, .ActivityPlan = PlanID}}, False)
        Assert.False((Await Year.LoadDiaryAsync()).Success)
        Dim Session As New DiaryModel With {.ActivityPlanYear = PlanYearID, .Subject = "Violin", .SessionNo = 1, .DiaryEntryType = "S", .Duration = 30, .StartDateTime = Date.Today.AddHours(9)}
        Using Proxy As New DiaryProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateDiaryToSyncAsync(True, Session)).Success)
        End Using

        Dim Reply = Await Year.LoadDiaryAsync()

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.True(Year.DiaryItemsLoaded)
        Assert.Contains(Session.DiaryID, Contact.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Select(Function(x) x.DiaryID))
    End Function

    ' Applications the server refuses to store (here one removed on the server meanwhile) keep
    ' their edits and report the failure.
    <Fact>
    Public Async Function AnApplicationListTheServerRefusesKeepsItsEdits() As Task
        Await PickDatabaseAsync()
        Dim Stored As New ApplicationModel With {.ApplicationID = Guid.NewGuid, .ApplicationRef = "A100"}
        Using Proxy As New ApplicationProxy
            Assert.True((Await Proxy.UpdateApplicationModelAsync(Stored)).Success)
            Dim Removed As New ApplicationModel With {.ApplicationID = Stored.ApplicationID}
            Removed.MarkAsDeleted()
            Assert.True((Await Proxy.UpdateApplicationModelAsync(Removed)).Success)
        End Using
        Stored.AcceptAllChanges()
        Dim Applications As New ApplicationViewModelCollection(Nothing, Nothing, Nothing, False)
        Dim Application As New ApplicationViewModel(Applications, True, Stored)
        Application.ApplicationRef = "A101"

        Dim Saved = Await Applications.UpdateListAsync()

        Assert.False(Saved.Success)
        Assert.True(Stored.IsUpdateRequired(DataEnums.ObjectStateActionEnum.All))
    End Function

    ' Deleting a contact's booker record takes the booker category off the contact, and only it.
    <Fact>
    Public Async Function DeletingABookerTakesTheBookerCategoryOffItsContact() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim ContactID = Guid.NewGuid
        Using Proxy As New BookerProxy
            Assert.True((Await Proxy.UpdateBookerModelAsync(New BookerModel With {.Booker = ContactID})).Success)
            Assert.True(Proxy.ValidateLocalTable().Success)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Contact.LKViewModel = New LKContactViewModel With {.LKContactModel = New LKContactModel With {.ContactID = ContactID,
            .ContactCategory = XperiosEnums.ContactCategoryEnum.Booker Or XperiosEnums.ContactCategoryEnum.Teacher}}
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKContactViewModelCollection}
        Dim Card As New BookerViewModel(False, Contact, Contact, False) With {.ContactViewModel = Contact, .ID = ContactID}
        Assert.True((Await Card.GetItemAsync(-1)).Success)

        Dim Deleted = Await Card.DeleteAsync("Booker", False)

        Assert.True(Deleted.Success, Deleted.ErrorContext?.Message)
        Assert.Equal(CInt(XperiosEnums.ContactCategoryEnum.Teacher), Contact.LKContactViewModel.ContactCategory)
    End Function

    ''' <summary>Keeps the address of each request the proxies send.</summary>
    Private Class RequestLog
        Inherits Net.Http.DelegatingHandler
        Public ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)
        Protected Overrides Function SendAsync(Request As Net.Http.HttpRequestMessage, Cancel As CancellationToken) As Task(Of Net.Http.HttpResponseMessage)
            Requests.Enqueue(Request.RequestUri.ToString)
            Return MyBase.SendAsync(Request, Cancel)
        End Function
    End Class

    ' The teachers' DBS list reloaded for the academic year the user picks asks for that year.
    <Fact>
    Public Async Function TheDBSListAsksForTheAcademicYearPicked() As Task
        Await PickDatabaseAsync()
        Dim Log As New RequestLog With {.InnerHandler = New Net.Http.HttpClientHandler}
        Dim Client As New Net.Http.HttpClient(Log) With {.BaseAddress = New Uri(Server.Address)}
        TortenixBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Dim Dialog As New BusManTeacherDBSListViewModel
        Dialog.InitialiseViewModel()
        Dim AcademicYear = Guid.NewGuid

        Dialog.LKAcademicYearViewModel = New LKAcademicYearViewModel With {.LKAcademicYearModel = New LKAcademicYearModel With {.AcademicYear = AcademicYear}}

        Dim Deadline = Date.Now.AddSeconds(20)
        Do Until Log.Requests.Any(Function(x) x.Contains("SelectTeacherDBSInfo"))
            Assert.True(Date.Now < Deadline, "The list was not reloaded")
            Await Task.Delay(100)
        Loop
        Assert.Contains("AcademicYear=" & AcademicYear.ToString, Log.Requests.Single(Function(x) x.Contains("SelectTeacherDBSInfo")))
    End Function

End Class
