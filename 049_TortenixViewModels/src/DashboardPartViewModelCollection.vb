' Keeps a list of dashboard part view models. It fetches parts from the server through
' DashboardPartProxy by part ID, user, dashboard item or query predicate, and wraps each model in
' a DashboardPartViewModel whose parent is this collection. It sends back only the parts flagged
' as added, modified or deleted. User and query predicate lookups are read from the parent view
' model by property name when this is a dependency collection; otherwise LoadLookups fetches them
' once. It also holds toolbar button visibility flags and tooltips, and builds new parts from the
' chosen dashboard item.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class DashboardPartViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of DashboardPartViewModel)

    ''' <summary>
    ''' Backing list used only when IsDependancyViewModel is False; in dependency mode the UserLK
    ''' getter ignores it.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)
    Private m_QueryPredicateLK As List(Of LKQueryPredicateViewModel)


    Public Sub New()

    End Sub
    ''' <summary>
    ''' ParentViewModel falls back to the record card when not given. IsDependancyViewModel defaults
    ''' to True, so by default the lookups come from the parent.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
    
#Region "Load Methods"

    ''' <summary>
    ''' On a failed reply vmList is left untouched. The selection reset at the end still runs
    ''' whenever the list already holds items.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DashboardPartModel))

        If ServerReply.Success Then

            ' Cleared first so that repeated loads rebuild the list instead of piling onto it.
            vmList.Clear()

            For Each CurrentModel In ServerReply.ModelList
                Dim vm As New DashboardPartViewModel(Me, True)
                vm.ItemModelBase = CurrentModel
            Next

            ' Both names are raised so that bindings to the raw list and to the filtered view both
            ' refresh.
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then SetSelected(-1, True)

    End Sub
    ''' <summary>
    ''' Replaces the collection instance instead of clearing it, so views bound to the old instance
    ''' only follow through the PropertyChanged calls below. The selection is set before those
    ''' notifications, the reverse of LoadList.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of DashboardPartModel))

        vmList = New ObservableCollection(Of DashboardPartViewModel)

        For Each CurrentModel In ItemList

            Dim vm As New DashboardPartViewModel(Me, True)
            vm.ItemModel = CurrentModel

        Next

        If vmList.Count > 0 Then SetSelected(-1, True)

        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")

    End Sub

#End Region


#Region "Public Methods"

    ''' <summary>
    ''' Makes a view model from an existing model without calling the server. The model's
    ''' DashboardPart key becomes the view model ID before the model is attached. Saving happens
    ''' later through UpdateListAsync.
    ''' </summary>
    Public Overloads Function Add(DashboardPartModel As DashboardPartModel) As DashboardPartViewModel

        Dim vm As New DashboardPartViewModel(Me, True)
        vm.ID = DashboardPartModel.DashboardPart
        vm.ItemModelBase = DashboardPartModel

        Return vm

    End Function
    
    ''' <summary>
    ''' Raising PropertyChanged with an empty name tells WPF bindings that every property of that
    ''' item changed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim vm = (From List In vmList Where List.ID = ID).FirstOrDefault
        vm.RaisePropertyChanged("")

    End Sub
    ''' <summary>
    ''' Adds exactly one stage when any item is pending, however many there are: three modified
    ''' parts still give +1. This uses the same filter as UpdateListAsync, which adds one to
    ''' UpdateProgress when it sends, so stages and progress stay matched.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If ParentRecordCardViewModel IsNot Nothing Then
            If (From DashboardPartViewModel In vmList Where DashboardPartViewModel.ItemModelBase IsNot Nothing AndAlso DashboardPartViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#End Region


#Region "Dependant ViewModel Lookups"

    ''' <summary>
    ''' In dependency mode the getter reads the parent's "UserLK" while the setter still writes only
    ''' the local field. An assignment made then is not seen through this property.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If MyBase.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property
    ''' <summary>
    ''' Drops archived entries. For example, five users with two archived give three available
    ''' users.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If MyBase.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                Return (From x In UserLK Where x.Archive = False).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same dependency switch as UserLK, applied to query predicates.
    ''' </summary>
    Public Property QueryPredicateLK As List(Of LKQueryPredicateViewModel)
        Get
            If MyBase.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKQueryPredicateViewModel))("QueryPredicateLK")
            Else
                Return m_QueryPredicateLK
            End If
        End Get
        Set(value As List(Of LKQueryPredicateViewModel))
            m_QueryPredicateLK = value
        End Set
    End Property
    ''' <summary>
    ''' Non-archived query predicates, or the parent's own filtered list in dependency mode.
    ''' </summary>
    Public ReadOnly Property AvailableQueryPredicateLK As List(Of LKQueryPredicateViewModel)
        Get
            If MyBase.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKQueryPredicateViewModel))("AvailableQueryPredicateLK")
            Else
                Return (From x In QueryPredicateLK Where x.Archive = False).ToList
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Design-time instance holding one sample part so the designer has something to render.
    ''' </summary>
    Public Shared ReadOnly Property DashboardPartViewModelCollection_DesignMode As DashboardPartViewModelCollection

        Get

            Dim vm As New DashboardPartViewModelCollection
            vm.vmList.Add(DashboardPartViewModel.DashboardPartViewModel_DesignMode)

            Return vm

        End Get

    End Property

    
    
    Public Property LKDashboardItemViewModelCollection As LKDashboardItemViewModelCollection

    Public ReadOnly Property RefreshDashboard_ToolTip As String
        Get
            ' Localised text, with the English string returned when no translation is found.
            Return Language.GetLanguageString("RefreshDashboard_ToolTip", "Refresh Dashboard Parts")
        End Get
    End Property
    
    Public ReadOnly Property AddDashboard_ToolTip As String
        Get
            Return Language.GetLanguageString("AddDashboard_ToolTip", "Add Dashboard Item")
        End Get
    End Property

    ''' <summary>
    ''' Default toolbar state: edit and refresh shown, view and add hidden.
    ''' </summary>
    Private m_EditButtonVisible As Boolean = True
    Public Property EditButtonVisible As Boolean
        Get
            Return m_EditButtonVisible
        End Get
        Set(value As Boolean)
            ' The named notification is raised only when ChangePropertyValue reports that the
            ' value changed.
            If ChangePropertyValue(m_EditButtonVisible, value, "") Then RaisePropertyChanged("EditButtonVisible")
        End Set
    End Property

    Private m_ViewButtonVisible As Boolean = False
    Public Property ViewButtonVisible As Boolean
        Get
            Return m_ViewButtonVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ViewButtonVisible, value, "") Then RaisePropertyChanged("ViewButtonVisible")
        End Set
    End Property

    Private m_RefreshButtonVisible As Boolean = True
    Public Property RefreshButtonVisible As Boolean
        Get
            Return m_RefreshButtonVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_RefreshButtonVisible, value, "") Then RaisePropertyChanged("RefreshButtonVisible")
        End Set
    End Property

    Private m_AddItemButtonVisible As Boolean = False
    Public Property AddItemButtonVisible As Boolean
        Get
            Return m_AddItemButtonVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AddItemButtonVisible, value, "") Then RaisePropertyChanged("AddItemButtonVisible")
        End Set
    End Property

    ''' <summary>
    ''' Needs LKDashboardItemViewModelCollection and its CurrentLKModel to be set, or the model
    ''' fields below cannot be filled. The part starts with chart type 1 and the current user's ID.
    ''' InitChart runs before the notifications so that the view draws a chart that already exists.
    ''' </summary>
    Private Sub AddDashboardItem()

        Dim DashboardPartModel As New DashboardPartModel
        With DashboardPartModel
            .ChartType = 1
            .DashboardItem = LKDashboardItemViewModelCollection.CurrentLKModel.ID
            .DashboardPartDsc = LKDashboardItemViewModelCollection.CurrentLKModel.DisplayName
            .UserID = EnsembleViewModel.CurrentUser.UserID
        End With
        Dim DPVM = Add(DashboardPartModel)
        DPVM.InitChart()
        RaisePropertyChanged("vmFilteredList")
        DPVM.RaisePropertyChanged("ChartDataViewModel")

    End Sub

    ''' <summary>
    ''' The list is cleared and rebuilt only when the reply succeeds and carries a model. The reply
    ''' is returned so the caller can check Success.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim Proxy As New DashboardPartProxy
        Dim ServerReply = Await Proxy.GetDashboardPartAsync(ID, False)

        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()

                Dim vm As New DashboardPartViewModel(Me, True)
                vm.ItemModelBase = CType(ServerReply.Model, DashboardPartModel)

                ' Standalone collections load their own lookups; dependency collections take them
                ' from the parent.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If


                SetSelected(-1, True)

                Me.RaisePropertyChanged("vmList")
                Me.RaisePropertyChanged("vmFilteredList")

            End If
        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' Same flow as the two methods after it: fetch, rebuild through LoadList, then load lookups
    ''' when standalone.
    ''' </summary>
    Public Async Function GetItemsByUserID(UserID As Guid) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))

        Dim Proxy As New DashboardPartProxy
        Dim ServerReply = Await Proxy.GetDashboardPartByUserIDAsync(UserID, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function
    Public Async Function GetItemsByDashboardItem(DashboardItem As Guid) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))

        Dim Proxy As New DashboardPartProxy
        Dim ServerReply = Await Proxy.GetDashboardPartByDashboardItemAsync(DashboardItem, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function
    Public Async Function GetItemsByQueryPredicateID(QueryPredicateID As Guid) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))

        Dim Proxy As New DashboardPartProxy
        Dim ServerReply = Await Proxy.GetDashboardPartByQueryPredicateIDAsync(QueryPredicateID, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function
    

    ''' <summary>
    ''' All pending items go in a single call. When nothing is pending, no server call is made and a
    ''' fresh ServerReplyContext is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New DashboardPartProxy
        ' Items whose ItemModelBase is Nothing are skipped, so unattached view models are never
        ' sent.
        Dim ModifiedItemModelList = (From DashboardPartViewModel In vmList Where DashboardPartViewModel.ItemModelBase IsNot Nothing AndAlso DashboardPartViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select DashboardPartViewModel.ItemModel).ToList
        If ModifiedItemModelList.Count > 0 Then
            ServerReply = Await Proxy.UpdateDashboardPartListAsync(ModifiedItemModelList, False)
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If
        Return ServerReply

    End Function

    ''' <summary>
    ''' LookupsLoaded is set before the first Await. A second call made while the fetch is in
    ''' progress returns True at once instead of fetching again.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If Not LookupsLoaded Then

            LookupsLoaded = True

            'THIS PREVENTS CURSOR ISSUES
            If IsDependancyViewModel Then Return True

            Dim Proxy As New UserProxy
            Dim ServerReply = Await Proxy.UserLookupAsync("", False)
            Dim UserList As New List(Of LKUserViewModel)

            ' A failed lookup leaves an empty list rather than Nothing, so the Available filters
            ' can still enumerate it.
            If ServerReply.Success Then

                For Each CurrentModel In ServerReply.ModelList
                    Dim vm = New LKUserViewModel
                    vm.LKUserModel = CurrentModel
                    UserList.Add(vm)
                Next
                UserLK = UserList

            Else
                UserLK = New List(Of LKUserViewModel)
            End If
            ' Display-name properties are raised as well so that bound labels look up their text
            ' again now that the list exists.
            RaisePropertyChanged("AvailableUserLK")
            RaisePropertyChanged("User_DisplayName")
            RaisePropertyChanged("UserID_DisplayName")

            ' Query predicates are fetched only after the user lookup has finished, not at the
            ' same time.
            Dim QueryPredicateProxy As New QueryPredicateProxy
            Dim QueryPredicateServerReply = Await QueryPredicateProxy.QueryPredicateLookupAsync("", False)
            Dim QueryPredicateList As New List(Of LKQueryPredicateViewModel)

            If QueryPredicateServerReply.Success Then

                For Each CurrentModel In QueryPredicateServerReply.ModelList
                    Dim vm = New LKQueryPredicateViewModel
                    vm.LKQueryPredicateModel = CurrentModel
                    QueryPredicateList.Add(vm)
                Next
                QueryPredicateLK = QueryPredicateList

            Else
                QueryPredicateLK = New List(Of LKQueryPredicateViewModel)
            End If
            RaisePropertyChanged("AvailableQueryPredicateLK")
            RaisePropertyChanged("QueryPredicate_DisplayName")
            RaisePropertyChanged("QueryPredicateID_DisplayName")

        End If

        Return True

    End Function
    

End Class
