Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports Xunit

''' <summary>
''' Withdrawal requests as the portal leaves them (an application of status R with the
''' date the pupil asks to leave on) decided from the console's Tasks, Authorise Withdrawal Requests
''' (the task's view on PupilActivityViewModelCollection in WithdrawalRequest mode), and a group
''' card's member list offering Withdrawal, against the data server's stand-in. The views are
''' stand-ins that take their data context.
''' </summary>
<Collection("LocalDatabase")>
Public Class WithdrawalTaskTests
    Inherits XperiosConsoleStandInTests

    Private ReadOnly Leaving As Date = Date.Today.AddDays(14)

    Public Sub New()
        MyBase.New("withdrawal", 900000, "a.reed@birch.example", "Ann", "Reed")
        Bootstrapper.Bind(Of IViewLoader)(CType(New ContactLedgerTests.TestViews().GetTransparentProxy(), IViewLoader))
    End Sub

    ''' <summary>
    ''' A payer (the booker) with an email, and for each pupil named an application for lessons on its instrument
    ''' (a direct tuition service type) with a withdrawal request.
    ''' </summary>
    Private Function StoreRequests(ParamArray Pupils As (FirstName As String, Instrument As String, Application As TuitionApplicantModel)()) As Func(Of String, Task)
        Return Async Function(Key)
                   Dim Lessons As New ServiceTypeModel With {.ServiceTypeDsc = "Instrumental Lessons", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne}
                   Using Proxy As New ServiceTypeProxy(Key)
                       Assert.True((Await Proxy.UpdateServiceTypeModelAsync(Lessons)).Success)
                   End Using
                   Dim Payer As New ContactModel With {.ContactName = "Kim Ellis", .FirstName = "Kim", .LastName = "Ellis", .Email = "kim@ellis.example", .Individual = True}
                   Using Proxy As New ContactProxy(Key)
                       Assert.True((Await Proxy.UpdateContactModelAsync(Payer)).Success)
                   End Using
                   Using Proxy As New DebtorProxy(Key)
                       Assert.True((Await Proxy.UpdateDebtorModelAsync(New DebtorModel With {.Debtor = Payer.ContactID, .ContactModel = Payer})).Success)
                   End Using
                   For Each Pupil In Pupils
                       Dim Contact As New ContactModel With {.ContactName = Pupil.FirstName & " Ellis", .FirstName = Pupil.FirstName, .LastName = "Ellis", .Individual = True}
                       Dim Activity As New ActivityModel With {.ActivityDsc = Pupil.Instrument}
                       Using Proxy As New ContactProxy(Key)
                           Assert.True((Await Proxy.UpdateContactModelAsync(Contact)).Success)
                       End Using
                       Using Proxy As New ActivityProxy(Key)
                           Assert.True((Await Proxy.UpdateActivityModelAsync(Activity)).Success)
                       End Using
                       With Pupil.Application
                           .PupilID = Contact.ContactID : .Debtor = Payer.ContactID : .Booker = Payer.ContactID : .Activity = Activity.Activity : .ServiceType = Lessons.ServiceType
                           .Status = "R" : .StartDate = Date.Today.AddMonths(-3) : .LeaveRequestDate = Leaving
                       End With
                       Using Proxy As New TuitionApplicantProxy(Key)
                           Assert.True((Await Proxy.UpdateTuitionApplicantModelAsync(Pupil.Application)).Success)
                       End Using
                   Next
               End Function
    End Function

    ''' <summary>
    ''' The request's task of the list opened, as a click on it opens it; the task's view model (the
    ''' request's list, its row current) is returned once it is shown.
    ''' </summary>
    Private Shared Async Function OpenTaskAsync(Tasks As WithdrawalRequestTaskViewModelCollection, Application As TuitionApplicantModel) As Task(Of PupilActivityViewModelCollection)
        Dim Desktop = XperiosViewModel.DesktopTasksViewModel
        Desktop.TaskItemView = Nothing
        Tasks.TaskViewModelList.Single(Function(x) x.ID = Application.TuitionApplicant).ItemClicked()
        Await UntilAsync(Function() Desktop.TaskItemView IsNot Nothing AndAlso Not Desktop.IsBusy, "The request's task was not shown")
        Return CType(CType(Desktop.TaskItemView, XperiosConsoleTests.TestView).DataContext, PupilActivityViewModelCollection)
    End Function

    <Fact>
    Public Async Function RequestsAcceptedAndRejectedFromTheTaskAreStoredSo() As Task
        Dim Sam As New TuitionApplicantModel, Jo As New TuitionApplicantModel
        Dim Console = Await StartConsoleAsync(New ConfigurationModel With {.BusinessName = "Birch Music Service"}, StoreRequests(("Sam", "Cello", Sam), ("Jo", "Violin", Jo)), True, "AuthoriseWithdrawals")

        ' Tasks, then Authorise Withdrawal Requests, as the menu's buttons press them (the task type
        ' as the desktop's scan lists it, which Mono fails once other tests have loaded WPF types).
        Dim Desktop = XperiosViewModel.DesktopTasksViewModel
        If Not If(Desktop.XperiosTaskTypesList?.Any(Function(x) x.TaskType = "AuthoriseWithdrawals"), False) Then
            Desktop.XperiosTaskTypesList = {New XperiosTaskType With {.Type = GetType(WithdrawalRequestTaskViewModelCollection), .TaskType = "AuthoriseWithdrawals", .TaskTypeDsc = "Authorise Withdrawal Requests"}}
        End If
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Press("Tasks_Band")
        Press("AuthoriseWithdrawals")
        Await UntilAsync(Function() If(TryCast(Desktop.SelectedTaskViewModelCollection, WithdrawalRequestTaskViewModelCollection)?.TaskViewModelList.Count, 0) = 2, "The requests were not listed: " & String.Join("; ", Answers.Errors))
        Dim Tasks = CType(Desktop.SelectedTaskViewModelCollection, WithdrawalRequestTaskViewModelCollection)

        ' Sam's request accepted: Withdrawal, stored withdrawn (active, finishing on the day asked).
        Dim Request = Await OpenTaskAsync(Tasks, Sam)
        Assert.True(Request.ShowToolBarTool("Withdrawal"))
        Await ToolbarAsync(Request.MenuBarButtonCommand, Request, "Withdrawal")

        ' Jo's rejected: Reject Withdrawal Request opens its dialog, whose Apply Changes, once a
        ' reason is given, stores the application as active again with no leave asked, and closes
        ' the task.
        Request = Await OpenTaskAsync(Tasks, Jo)
        Assert.True(Request.ShowToolBarTool("RejectWithdrawal"))
        Await ToolbarAsync(Request.MenuBarButtonCommand, Request, "RejectWithdrawal")
        Dim Dialog = CType(Request.DisplayContainerViewModel.FlyinPanel.ViewModel, RejectWithdrawalViewModel)
        Dialog.RejectWithdrawalRequestReason = "Lessons are paid to the end of term"
        Assert.True(Dialog.ShowToolBarTool("SaveRecord"))
        Await ToolbarAsync(Dialog.MenuBarButtonCommand, Dialog, "SaveRecord")
        Await UntilAsync(Function() Desktop.TaskItemView Is Nothing, "The rejection did not close the task: " & String.Join("; ", Answers.Errors))
        ' The list stops fetching its tasks, as leaving the task type stops it.
        Tasks.StopTaskGetList()

        Using Proxy As New TuitionApplicantProxy
            Dim Read = (Await Proxy.GetTuitionApplicantModelAsync(Sam.TuitionApplicant)).Model
            Assert.Equal(("A", New Date?(Leaving)), (Read.Status, Read.FinishDate))
            Read = (Await Proxy.GetTuitionApplicantModelAsync(Jo.TuitionApplicant)).Model
            Assert.Equal(("A", CType(Nothing, Date?), CType(Nothing, Date?)), (Read.Status, Read.FinishDate, Read.LeaveRequestDate))
        End Using

        ' The monitor's next pass, after the cache's sync, counts no request.
        Dim Before = LocalDatabase.GetLastSyncDateTime().ReplyObject
        LocalDatabase.CancellationTokenSource = New CancellationTokenSource
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Await UntilAsync(Function() LocalDatabase.GetLastSyncDateTime().ReplyObject > Before AndAlso Not LocalDatabase.SyncInProgress, "The sync did not finish")
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Task.WhenAny(Syncing)
        Dim Count As New WithdrawalRequestTaskViewModelCollection
        Assert.True((Await Count.GetTaskCountAsync()).Success)
        Assert.Equal(0, Count.TaskCount)
        Assert.Empty(Answers.Errors)
    End Function

    <Fact>
    Public Async Function GroupsMemberListOnItsCardOffersWithdrawalForACurrentMember() As Task
        Dim Group As New GroupModel With {.GroupDsc = "Junior Strings"}
        Dim Member As New GroupMemberModel With {.GroupID = Group.GroupID, .Status = "A", .StartDate = Date.Today.AddMonths(-2), .VATCode = Guid.NewGuid}
        Await StartConsoleAsync(New ConfigurationModel With {.BusinessName = "Birch Music Service"},
            Async Function(Key)
                ' The group's service type and centre, and a pupil a member of it.
                Dim Groups As New ServiceTypeModel With {.ServiceTypeDsc = "Ensembles", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Group}
                Dim Centre As New ContactModel With {.ContactName = "Birch Hall"}
                Dim Pupil As New ContactModel With {.ContactName = "Sam Ellis", .FirstName = "Sam", .LastName = "Ellis", .Individual = True}
                Group.ServiceType = Groups.ServiceType : Group.CentreID = Centre.ContactID : Member.PupilID = Pupil.ContactID
                Using Proxy As New ServiceTypeProxy(Key)
                    Assert.True((Await Proxy.UpdateServiceTypeModelAsync(Groups)).Success)
                End Using
                Using Proxy As New ContactProxy(Key)
                    Assert.True((Await Proxy.UpdateContactModelAsync(Centre)).Success)
                    Assert.True((Await Proxy.UpdateContactModelAsync(Pupil)).Success)
                End Using
                Using Proxy As New CentreProxy(Key)
                    Assert.True((Await Proxy.UpdateCentreModelAsync(New CentreModel With {.CentreID = Centre.ContactID, .ContactModel = Centre})).Success)
                End Using
                Using Proxy As New GroupProxy(Key)
                    Assert.True((Await Proxy.UpdateGroupModelAsync(Group)).Success)
                End Using
                Using Proxy As New GroupMemberProxy(Key)
                    Assert.True((Await Proxy.UpdateGroupMemberModelAsync(Member)).Success)
                End Using
            End Function, True)

        ' The group's card as the console's container opens it for its list's row, its Members tab
        ' chosen and the member chosen in the tab's list.
        Dim Card As New GroupViewModel
        Dim Container As New DisplayContainerViewModel With {.MainDisplayPanel = New DisplayPanelViewModel}
        Card.SetDisplayContainerViewModel(Container)
        Card.SetRootViewModel(Card)
        Container.MainDisplayPanel.ViewModel = Card
        Card.RecordCardViewModelCreate(New LKGroupViewModel With {.LKGroupModel = New LKGroupModel With {.GroupID = Group.GroupID, .GroupDsc = Group.GroupDsc}},
                                       New MenuItem With {.ItemKey = "Group", .ItemClass = "Group", .ItemType = MenuCommandType.RecordCard})
        Assert.True((Await Card.LoadSelectedRecordCardAsync()).Success)
        Assert.True((Await Card.InitialiseDataloadAsync()).Success)
        Await Card.TabIndexChangedAsync(GroupViewModel.TabIndexEnum.Members)
        Dim Members = Card.PupilActivityViewModelCollection
        Await Members.SetCurrentListItemAsync(Members.VmList.Single(Function(x) x.PupilID = Member.PupilID))

        ' The card's toolbar offers Withdrawal (the list's key) for the current member.
        Dim Withdrawal = Card.ToolBarItems.Single(Function(x) x.ToolBarItemKey = "Withdrawal")
        Withdrawal.SetVisibility()
        Assert.True(Withdrawal.ToolBarItemVisible)
        Assert.Empty(Answers.Errors)
    End Function

End Class
