' Wraps card schedule line view models in a list collection that fetches, filters, selects and
' saves them through CardScheduleLineProxy. Each GetItemsBy method awaits one proxy query and
' passes the reply to LoadList, which rebuilds vmList. It then loads lookups unless the collection
' is a dependency of a parent record card. UpdateListAsync sends pending changes back in stages
' (sync list, delete list, full model list, then lookup refresh) and stops at the first failing
' stage. The parent record card, when set, hears about progress through UpdateStages,
' UpdateProgress and RefreshToolBar. Selection changes fetch email data for the current line
' before raising its contact activity properties.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class CardScheduleLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of CardScheduleLineViewModel)

#Region " Constructors "
    ''' <summary>
    ''' Leaves the parents unset; the design-mode property uses this form, and every parent check
    ''' below then skips its branch.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' With no ParentViewModel given, the record card also serves as the general parent.
    ''' IsDependancyViewModel defaults to True here, which makes every GetItem and GetItemsBy method
    ''' skip LoadLookups.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, _
                   Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' Rebuilds vmList from a list reply only when Success is set. A failed reply leaves the
    ''' current items in place, yet the selection step at the end still runs if that list is not
    ''' empty.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of CardScheduleLineModel))

        If ServerReply.Success Then

            ' Cleared first so a repeated query replaces the earlier results instead of appending
            ' to them.
            vmList.Clear()

            For Each Model In ServerReply.ModelList
                ' No explicit Add appears here; each view model is built with this collection as
                ' its owner and receives the server model through ItemModelBase.
                Dim ViewModel = New CardScheduleLineViewModel(Me, True) With {.ItemModelBase = Model}
            Next

            ' Both the raw and the filtered list names are raised so that views bound to either
            ' one re-read it.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        If vmList.Count > 0 Then SetSelected(-1, True)

    End Sub

#End Region

    ''' <summary>
    ''' Loads models already held in memory, with no server call. Unlike LoadList, it swaps in a new
    ''' ObservableCollection instead of clearing, so the vmList notification below is what moves
    ''' bindings to the new instance. It also assigns ItemModel rather than ItemModelBase.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of CardScheduleLineModel))

        vmList = New ObservableCollection(Of CardScheduleLineViewModel)
        For Each Model In ItemList
            Dim ViewModel = New CardScheduleLineViewModel(Me, True) With {.ItemModel = Model}
        Next
        ' Selection is set before the change notifications here, the reverse of the order in
        ' LoadList.
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' Builds a view model for one model, seeding ID from the model's CardScheduleLine key before
    ''' assigning ItemModelBase, and returns it to the caller.
    ''' </summary>
    Public Overloads Function Add(CardScheduleLineModel As CardScheduleLineModel) As CardScheduleLineViewModel

        Dim CardScheduleLineViewModel As New CardScheduleLineViewModel(Me, True) With {.ID = CardScheduleLineModel.CardScheduleLine}
        CardScheduleLineViewModel.ItemModelBase = CardScheduleLineModel
        Return CardScheduleLineViewModel

    End Function

    ''' <summary>
    ''' Finds the line whose ID matches and raises PropertyChanged with an empty name. Under the
    ''' INotifyPropertyChanged convention, that tells bindings every property of that item changed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Counts one update stage for the whole list, not one per item: with three pending lines,
    ''' UpdateStages still rises by only 1.0.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' Count is used directly as the condition, so any non-zero count converts to True and
            ' zero to False. Lines with no ItemModelBase are not counted.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                ParentRecordCardViewModel.UpdateStages += 1.0
            End If
        End If
    End Sub

#Region " Default View Models "

    ''' <summary>
    ''' Each read builds a fresh collection holding a single design-mode line, with no parents set.
    ''' </summary>
    Public Shared ReadOnly Property CardScheduleLineViewModelCollection_DesignMode As CardScheduleLineViewModelCollection
        Get
            Dim CardScheduleLineViewModelCollection As New CardScheduleLineViewModelCollection
            CardScheduleLineViewModelCollection.vmList.Add(CardScheduleLineViewModel.CardScheduleLineViewModel_DesignMode)
            Return CardScheduleLineViewModelCollection
        End Get
    End Property

#End Region

#Region " Control View Source "

    ''' <summary>
    ''' Hides lines whose ObjectState is Deleted and sorts the rest by DueDate ascending. For
    ''' example, three lines where the middle-dated one is deleted yield the earliest line, then the
    ''' latest.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of CardScheduleLineViewModel)
        Return vmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted).OrderBy(Function(x) x.DueDate)
    End Function

#End Region

#Region " Data Intra-Relationships "

#End Region

    ''' <summary>
    ''' Only the current item is told that AmendScheduleLine_Visible may have changed, so its
    ''' binding re-evaluates under the new view mode; other items are not notified.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If CurrentListViewModel IsNot Nothing Then
            CurrentListViewModel.RaisePropertyChanged("AmendScheduleLine_Visible")
        End If
    End Sub

#Region " Item Get "

    ''' <summary>
    ''' Fetches one line by ID and, when the reply carries a model, makes it the sole entry of
    ''' vmList. The reply is returned whether or not it succeeded, so callers must check Success
    ''' themselves.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineAsync(ID, False)

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

            vmList.Clear()
            Dim CardScheduleLineViewModel As New CardScheduleLineViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

            ' Awaited after the list is rebuilt but before selection and notifications, so
            ' LookupsLoaded is already set when bindings refresh.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookups()
            End If

            SetSelected(-1, True)
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        Return ServerReply

    End Function

#End Region

#Region " CardSchedule List Get "

    ''' <summary>
    ''' Every GetItemsBy method below follows this pattern: one proxy query keyed on the given
    ''' value, then LoadList, then LoadLookups when not a dependency. LookupsLoaded is refreshed
    ''' even after a failed reply, because that check does not look at Success.
    ''' </summary>
    Public Async Function GetItemsByCardSchedule(CardSchedule As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardScheduleAsync(CardSchedule, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransactionManual List Get "

    ''' <summary>
    ''' Same flow as GetItemsByCardSchedule, keyed on the manual transaction reference.
    ''' </summary>
    Public Async Function GetItemsByCardTransactionManual(CardTransactionManual As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransactionManualAsync(CardTransactionManual, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction1 List Get "

    ''' <summary>
    ''' The four numbered transaction queries differ only in the proxy method called.
    ''' </summary>
    Public Async Function GetItemsByCardTransaction1(CardTransaction1 As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction1Async(CardTransaction1, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction2 List Get "

    Public Async Function GetItemsByCardTransaction2(CardTransaction2 As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction2Async(CardTransaction2, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction3 List Get "

    Public Async Function GetItemsByCardTransaction3(CardTransaction3 As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction3Async(CardTransaction3, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction4 List Get "

    Public Async Function GetItemsByCardTransaction4(CardTransaction4 As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction4Async(CardTransaction4, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransactionNoticeEmail List Get "

    ''' <summary>
    ''' Same flow again, keyed on the notice email reference.
    ''' </summary>
    Public Async Function GetItemsByCardTransactionNoticeEmail(CardTransactionNoticeEmail As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransactionNoticeEmailAsync(CardTransactionNoticeEmail, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction1FailedEmail List Get "

    ''' <summary>
    ''' The four failed-email queries also follow the shared pattern, each with its own proxy
    ''' method.
    ''' </summary>
    Public Async Function GetItemsByCardTransaction1FailedEmail(CardTransaction1FailedEmail As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction1FailedEmailAsync(CardTransaction1FailedEmail, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction2FailedEmail List Get "

    Public Async Function GetItemsByCardTransaction2FailedEmail(CardTransaction2FailedEmail As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction2FailedEmailAsync(CardTransaction2FailedEmail, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction3FailedEmail List Get "

    Public Async Function GetItemsByCardTransaction3FailedEmail(CardTransaction3FailedEmail As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction3FailedEmailAsync(CardTransaction3FailedEmail, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransaction4FailedEmail List Get "

    Public Async Function GetItemsByCardTransaction4FailedEmail(CardTransaction4FailedEmail As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransaction4FailedEmailAsync(CardTransaction4FailedEmail, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " CardTransactionSuccessEmail List Get "

    Public Async Function GetItemsByCardTransactionSuccessEmail(CardTransactionSuccessEmail As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByCardTransactionSuccessEmailAsync(CardTransactionSuccessEmail, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " DueDate List Get "

    ''' <summary>
    ''' Keys the query on a Date rather than a Guid; the value is passed to the proxy unchanged.
    ''' </summary>
    Public Async Function GetItemsByDueDate(DueDate As Date) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim ServerReply = Await CardScheduleLineProxy.GetCardScheduleLineByDueDateAsync(DueDate, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region

#Region " Item List Update "

    ''' <summary>
    ''' Saves pending changes in up to three server calls and returns the first failing reply at
    ''' once, so later stages are skipped. When no line is added, modified or deleted, no call is
    ''' made and the fresh ServerReplyContext built at the start is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        Dim CardScheduleLineModelsToSync As New List(Of syncCardScheduleLineModel)
        Dim CardScheduleLineIdsToDelete As New List(Of Guid)

        'prepare data to sync
        For Each CardScheduleLineViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' A line goes to the sync list only if it has a lookup view model with
            ' ModifyProperties set. This test comes first, so a deleted line that meets it is
            ' synced rather than listed for deletion. Lines matching neither branch still reach
            ' the full update below.
            If CardScheduleLineViewModel.LKCardScheduleLineViewModel IsNot Nothing AndAlso CardScheduleLineViewModel.LKCardScheduleLineViewModel.ModifyProperties Then
                ' The sync model receives every persisted field, including five transaction
                ' references and six email references.
                Dim CardScheduleLineModelToSync As New syncCardScheduleLineModel
                With CardScheduleLineModelToSync
                    .CardScheduleLine = CardScheduleLineViewModel.CardScheduleLine
                    .CardSchedule = CardScheduleLineViewModel.CardSchedule
                    .DueDate = CardScheduleLineViewModel.DueDate
                    .ScheduleDate = CardScheduleLineViewModel.ScheduleDate
                    .ProcessDate = CardScheduleLineViewModel.ProcessDate
                    .Amount = CardScheduleLineViewModel.Amount
                    .Status = CardScheduleLineViewModel.Status
                    .Notes = CardScheduleLineViewModel.Notes
                    .Attempts = CardScheduleLineViewModel.Attempts
                    .CardTransaction1 = CardScheduleLineViewModel.CardTransaction1
                    .CardTransaction2 = CardScheduleLineViewModel.CardTransaction2
                    .CardTransaction3 = CardScheduleLineViewModel.CardTransaction3
                    .CardTransaction4 = CardScheduleLineViewModel.CardTransaction4
                    .CardTransactionManual = CardScheduleLineViewModel.CardTransactionManual
                    .CardTransactionNoticeEmail = CardScheduleLineViewModel.CardTransactionNoticeEmail
                    .CardTransaction1FailedEmail = CardScheduleLineViewModel.CardTransaction1FailedEmail
                    .CardTransaction2FailedEmail = CardScheduleLineViewModel.CardTransaction2FailedEmail
                    .CardTransaction3FailedEmail = CardScheduleLineViewModel.CardTransaction3FailedEmail
                    .CardTransaction4FailedEmail = CardScheduleLineViewModel.CardTransaction4FailedEmail
                    .CardTransactionSuccessEmail = CardScheduleLineViewModel.CardTransactionSuccessEmail
                End With
                CardScheduleLineModelsToSync.Add(CardScheduleLineModelToSync)
            ElseIf CardScheduleLineViewModel.ItemModelBase.IsDeleted Then
                CardScheduleLineIdsToDelete.Add(CardScheduleLineViewModel.CardScheduleLine)
            End If

        Next

        'sync to server
        If CardScheduleLineModelsToSync.Count > 0 Then

            ' A failure here returns before any delete is sent.
            ServerReply = Await CardScheduleLineProxy.UpdateCardScheduleLineListToSyncAsync(True, CardScheduleLineModelsToSync, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If

        End If

        'delete to server
        If CardScheduleLineIdsToDelete.Count > 0 Then

            ' Reached only after a successful sync, or when nothing needed syncing; a failure here
            ' skips the full model update.
            ServerReply = Await CardScheduleLineProxy.DeleteCardScheduleLineListToSyncAsync(True, CardScheduleLineIdsToDelete, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If

        End If

        ' The full update sends ItemModel for every pending line, whichever earlier list it fell
        ' into. A line can therefore be sent both in a sync or delete call and in this one.
        Dim CardScheduleLineModels = vmList.Where(Function(CardScheduleLineViewModel) CardScheduleLineViewModel.ItemModelBase IsNot Nothing AndAlso CardScheduleLineViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(CardScheduleLineViewModel) CardScheduleLineViewModel.ItemModel).ToList
        If CardScheduleLineModels.Count > 0 Then

            ServerReply = Await CardScheduleLineProxy.UpdateCardScheduleLineListAsync(CardScheduleLineModels, False)
            If ServerReply.Success Then

                'update lookup views
                For Each CardScheduleLineViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    Dim CardScheduleLineModel = Await CardScheduleLineProxy.CardScheduleLineLookupItemAsync(CardScheduleLineViewModel.CardScheduleLine, False)
                    If CardScheduleLineModel.Success Then
                        If CardScheduleLineViewModel.LKCardScheduleLineViewModel IsNot Nothing Then
                            CardScheduleLineViewModel.LKCardScheduleLineViewModel.LKCardScheduleLineModel = CardScheduleLineModel.Model
                        End If
                    End If

                Next

            End If

            ' UpdateProgress rises by 1.0 once per call that reaches this stage, even when the
            ' full update failed, because the check sits outside the Success branch.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1.0
            End If

        End If

        Return ServerReply

    End Function

#End Region

#Region " Lookups Load "

    ''' <summary>
    ''' Nothing is loaded for this type; the method completes with True, so every getter that calls
    ''' it sets LookupsLoaded to True.
    ''' </summary>
    Overloads Overrides Async Function LoadLookups() As Task(Of Boolean)

        Return Await Task.FromResult(True)

    End Function

#End Region

    ''' <summary>
    ''' As an Async Sub, this cannot be awaited by callers. The base handler and the first
    ''' notifications run immediately, and the rest resumes after GetEmailData completes. Exceptions
    ''' from that await do not reach the caller.
    ''' </summary>
    Overrides Async Sub CurrentListViewModelChanged()

        MyBase.CurrentListViewModelChanged()

        If CurrentListViewModel IsNot Nothing Then

            CurrentListViewModel.RaisePropertyChanged("AmendScheduleLine_Visible")

            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.RefreshToolBar()
            End If

            ' The six contact activity properties are raised only after the email data has been
            ' fetched, so bindings read them once that data is present.
            Await CurrentListViewModel.GetEmailData

            CurrentListViewModel.RaisePropertyChanged("NoticeContactActivityItem")
            CurrentListViewModel.RaisePropertyChanged("Fail1ContactActivityItem")
            CurrentListViewModel.RaisePropertyChanged("Fail2ContactActivityItem")
            CurrentListViewModel.RaisePropertyChanged("Fail3ContactActivityItem")
            CurrentListViewModel.RaisePropertyChanged("Fail4ContactActivityItem")
            CurrentListViewModel.RaisePropertyChanged("SuccessContactActivityItem")

        End If

    End Sub

#Region " Load CardSchedule Lines from DueDate with Job CardSchedules "

    ''' <summary>
    ''' Wraps GetItemsByCardSchedule for callers that want a plain ServerReplyContext. On failure it
    ''' shows an error message and converts the list reply; on success it returns the fresh context
    ''' built at the start.
    ''' </summary>
    Public Async Function LoadCardScheduleLines(CardSchedule As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim ServerModelListReply = Await GetItemsByCardSchedule(CardSchedule)

        If Not ServerModelListReply.Success Then
            BaseViewModel.DisplayErrorMessage("Get Delegate Payment Schedule", ServerModelListReply.ErrorContext, Nothing)
            ServerReply = ServerModelListReply.ToServerReplyContext
        Else
            ' Unlike in LoadList, selection is set here even when the list came back empty.
            SetSelected(-1, True)
            RaisePropertyChanged("vmFilteredList")
        End If

        Return ServerReply

    End Function

#Region " LK "

    ''' <summary>
    ''' Fills vmList from lookup models rather than full models. Each lookup row is wrapped in an
    ''' LKCardScheduleLineViewModel and attached as the LKViewModel of a new line view model, with
    ''' no ItemModelBase set.
    ''' </summary>
    Public Async Function LoadLookupCardScheduleLines(CardSchedule As Guid) As Task(Of ServerReplyContext)

        Dim CardScheduleLineProxy As New CardScheduleLineProxy
        ' The filter is a text expression that puts the Guid's default hyphenated string form
        ' inside single quotes after CardSchedule=.
        Dim ServerModelListReplyContext = Await CardScheduleLineProxy.CardScheduleLineLookupAsync("CardSchedule='" & CardSchedule.ToString & "'", False)

        Dim CardScheduleLineViewModel As CardScheduleLineViewModel
        Dim LKCardScheduleLineViewModel As LKCardScheduleLineViewModel

        ' On failure, vmList is left unchanged and no selection or notification happens; the reply
        ' is converted and returned either way.
        If ServerModelListReplyContext.Success Then

            vmList.Clear()

            For Each LKCardScheduleLine In ServerModelListReplyContext.ModelList

                CardScheduleLineViewModel = New CardScheduleLineViewModel(Me, True)
                LKCardScheduleLineViewModel = New LKCardScheduleLineViewModel With {.LKCardScheduleLineModel = LKCardScheduleLine}
                CardScheduleLineViewModel.LKViewModel = LKCardScheduleLineViewModel

            Next

            ' Only vmFilteredList is raised here, whereas LoadList also raises vmList.
            SetSelected(-1, True)
            RaisePropertyChanged("vmFilteredList")

        End If

        Return ServerModelListReplyContext.ToServerReplyContext

    End Function

#End Region

#End Region

End Class
