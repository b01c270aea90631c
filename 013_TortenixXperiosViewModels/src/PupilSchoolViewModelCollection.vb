' Keeps a list of PupilSchoolViewModel items for one parent view model and loads them through
' PupilSchoolProxy, either as lookup records wrapped in LKPupilSchoolViewModel or as full
' PupilSchoolModel records. The records can be filtered by pupil, by school, by pupil and start
' date, or fetched a page at a time. Each loader opens a proxy in a Using block, clears VmList or
' appends to it, builds and initialises one view model per returned model, then refreshes the
' collection or raises VmList change notifications. UpdateListAsync sends pending changes back in
' a fixed order: per-item user hooks, a batch update, a lookup refresh, a sync pass, after-update
' hooks and finally accepting changes. The root view model is shared state: its ViewMode controls
' toolbar visibility, and its UpdateStages and UpdateProgress counters are raised from here.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class PupilSchoolViewModelCollection
    Inherits ListBaseViewModelCollection(Of PupilSchoolViewModel)

#Region " Constructors "
    ''' <summary>
    ''' IsDependancyViewModel defaults to True. While it is True, the GetItem and GetItemsBy loaders
    ''' skip LoadLookupsAsync.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        ' Runs last, after the root, the parent and the dependency flag are set, so initialisation
        ' sees them already in place.
        InitialiseViewModel()
    End Sub
#End Region

#Region " Column Heading Properties "
    '   Override to to specify Header Column Labels (else defauls to database field names)
    Public ReadOnly Property EducationEstablishment_ColLabel() As String
        Get
            Dim lsText As String = ""
            ' UserGetLabelDsc fills lsText and returns True when a label for this field is
            ' available. If it returns False, the localised string for the key is used, with the
            ' English text as the fallback. So with no override and no translation, the header
            ' reads "Education Establishment". The other *_ColLabel properties below follow the
            ' same pattern.
            If UserGetLabelDsc("EducationEstablishment", lsText) = False Then Return XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return lsText
        End Get
    End Property
    Public ReadOnly Property EndDate_ColLabel() As String
        Get
            Dim lsText As String = ""
            If UserGetLabelDsc("EndDate", lsText) = False Then Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Return lsText
        End Get
    End Property
    Public ReadOnly Property PupilID_ColLabel() As String
        Get
            Dim lsText As String = ""
            If UserGetLabelDsc("PupilID", lsText) = False Then Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return lsText
        End Get
    End Property
    Public ReadOnly Property PupilSchool_ColLabel() As String
        Get
            Dim lsText As String = ""
            If UserGetLabelDsc("PupilSchool", lsText) = False Then Return XperiosLanguage.GetLanguageString("PupilSchool", "Pupil School")
            Return lsText
        End Get
    End Property
    Public ReadOnly Property SchoolID_ColLabel() As String
        Get
            Dim lsText As String = ""
            If UserGetLabelDsc("SchoolID", lsText) = False Then Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return lsText
        End Get
    End Property
    Public ReadOnly Property StartDate_ColLabel() As String
        Get
            Dim lsText As String = ""
            If UserGetLabelDsc("StartDate", lsText) = False Then Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return lsText
        End Get
    End Property
#End Region

#Region " Properties "
    ''' <summary>
    ''' Adds at most one stage per call, however many items are pending, and only when a root view
    ''' model is set.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not RootViewModel Is Nothing Then
            ' Items with no ItemModelBase count as unchanged. For example, two modified items and
            ' one deleted item give a count of 3, and UpdateStages rises by exactly 1.
            If VmList.Where(Function(x) If(x.ItemModelBase IsNot Nothing, x.ItemModelBase.IsAddedOrModifiedOrDeleted(), False)).Count() <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public ReadOnly Property EditItemVisible As Boolean
        Get
            ' True only when the root is in edit mode and an item is selected.
            ' CurrentListViewModelChangedAsync raises a change for this property so that toolbar
            ' bindings re-read it.
            Return (RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode) AndAlso (CurrentListViewModel IsNot Nothing)
        End Get
    End Property

    Private m_LKSchoolList As List(Of LKSchoolViewModel)
    Public Property LKSchoolList() As List(Of LKSchoolViewModel)
        Get
            Return m_LKSchoolList
        End Get
        Set(ByVal value As List(Of LKSchoolViewModel))
            ' Notifications are raised only when ChangePropertyValue reports that the field
            ' changed. SchoolID_SchoolLK is notified as well, so anything bound to it re-reads the
            ' new school list.
            If ChangePropertyValue(m_LKSchoolList, value) Then
                RaisePropertyChanged("LKSchoolList")
                RaisePropertyChanged("SchoolID_SchoolLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' These labels go straight to the language strings and have no per-user override, unlike the
    ''' *_ColLabel properties above.
    ''' </summary>
    Public ReadOnly Property Start_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("Start_Label", "Start")
        End Get
    End Property

    Public ReadOnly Property School_College_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("School_College_Label", "School/College")
        End Get
    End Property

    Public ReadOnly Property EducationEstablishmentType_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("EducationEstablishmentType_Label", "Education Type")
        End Get
    End Property

#End Region

#Region " Methods "
#End Region

#Region " Async Methods "

#Region " CurrentListViewModel Methods "
    ' Called when a new CurrentListViewModel is set in the base class
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As PupilSchoolViewModel) As Task(Of Boolean)
        ' Raise Notification for ToolBar buttons 
        RaisePropertyChanged("EditItemVisible")

        ' In edit mode the full item is loaded on demand. Records still in the Added state are
        ' skipped, since they have not been saved yet.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Value IsNot Nothing AndAlso Value.ObjectState <> ObjectStateEnum.Added Then
            Await Value.EnsureItemLoadedAsync
        End If

        ' Build Toolbar before Setting up dependant lists
        ToolbarCoordinator.RefreshToolbarOnce()

        ' The base implementation's result is passed back unchanged. The toolbar refresh above
        ' runs before it.
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function
#End Region

#Region " Get List Methods "

#Region " Get Lookup List Methods "
    ''' <summary>
    ''' On success, the new lookup view model is initialised and then made the current item. On a
    ''' server error, the reply carries the error context, VmList is left untouched and ReplyObject
    ''' stays unset.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of PupilSchoolViewModel))
        '   Define Reply context
        Dim ServerReply As New ServerObjectReplyContext(Of PupilSchoolViewModel)
        Using proxy As New PupilSchoolProxy(UseMaster)
            '   Get Model
            Dim PupilSchoolListserverReply = Await proxy.PupilSchoolLookupItemAsync(ID)
            If PupilSchoolListserverReply.Success = False Then
                ServerReply.SetError(PupilSchoolListserverReply.ErrorContext)
                Return ServerReply
            End If
            '   Create the Look Up View Models
            Dim PupilSchoolViewModel = New PupilSchoolViewModel(Me, True, Nothing, New LKPupilSchoolViewModel With {.LKPupilSchoolModel = PupilSchoolListserverReply.Model}, False)
            ' The view model is built from the lookup model alone; its full item model argument is
            ' Nothing.
            Await PupilSchoolViewModel.InitialiseDataloadAsync
            ' Add to return value
            ServerReply.ReplyObject = PupilSchoolViewModel
            ' Make Current
            Await SetCurrentListItemAsync(PupilSchoolViewModel)
        End Using
        Return ServerReply
    End Function

    ''' <summary>
    ''' Predicate is passed to the server as is. By default, ClearList empties VmList before the
    ''' server call, so a failed call leaves the list empty. On success a new ServerReplyContext is
    ''' returned rather than the server's own reply.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "",
                                              Optional ClearList As Boolean = True) _
                                             As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of LKPupilSchoolModel)
        Using proxy As New PupilSchoolProxy(UseMaster)
            ' VmList is never added to directly in these lookup loaders; each new view model
            ' receives Me as its first constructor argument.
            If ClearList Then VmList.Clear()
            '   Get Lookup Models
            ServerReply = Await proxy.PupilSchoolLookupAsync(Predicate)
            '   Return if error
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
            '   Create the Look Up View Models
            For Each lkp As LKPupilSchoolModel In ServerReply.ModelList
                Dim PupilSchoolViewModel = New PupilSchoolViewModel(Me, True, Nothing, New LKPupilSchoolViewModel With {.LKPupilSchoolModel = lkp}, False)
                Await PupilSchoolViewModel.InitialiseDataloadAsync
            Next
        End Using

        RefreshCollectionList()
        ' Reached only on success; error replies return earlier, before RefreshCollectionList
        ' runs.
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByPupilIDAsync(PupilID As Guid,
                                     Optional ClearList As Boolean = True) _
                                    As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of LKPupilSchoolModel)
        Using proxy As New PupilSchoolProxy(UseMaster)
            If ClearList Then VmList.Clear()
            '   Get Lookup Models
            ServerReply = Await proxy.PupilSchoolLookupByPupilIDAsync(PupilID)
            '   Return if error
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
            '   Create the Look Up View Models
            For Each lkp As LKPupilSchoolModel In ServerReply.ModelList
                ' When appending, records whose PupilSchool key is already in VmList are skipped.
                ' For example, appending keys {A, B} to a list holding {A} creates a view model
                ' only for B.
                If ClearList = False AndAlso VmList.Any(Function(x) x.PupilSchool = lkp.PupilSchool) Then Continue For

                Dim PupilSchoolViewModel = New PupilSchoolViewModel(Me, True, Nothing, New LKPupilSchoolViewModel With {.LKPupilSchoolModel = lkp}, False)
                Await PupilSchoolViewModel.InitialiseDataloadAsync
            Next
        End Using

        RefreshCollectionList()
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupBySchoolIDAsync(SchoolID As Guid,
                                     Optional ClearList As Boolean = True) _
                                    As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of LKPupilSchoolModel)
        Using proxy As New PupilSchoolProxy(UseMaster)
            If ClearList Then VmList.Clear()
            '   Get Lookup Models
            ServerReply = Await proxy.PupilSchoolLookupBySchoolIDAsync(SchoolID)
            '   Return if error
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
            '   Create the Look Up View Models
            For Each lkp As LKPupilSchoolModel In ServerReply.ModelList
                ' Same de-duplication by PupilSchool key as in the PupilID lookup.
                If ClearList = False AndAlso VmList.Any(Function(x) x.PupilSchool = lkp.PupilSchool) Then Continue For

                Dim PupilSchoolViewModel = New PupilSchoolViewModel(Me, True, Nothing, New LKPupilSchoolViewModel With {.LKPupilSchoolModel = lkp}, False)
                Await PupilSchoolViewModel.InitialiseDataloadAsync
            Next
        End Using

        RefreshCollectionList()
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByPupilIDStartDateAsync(PupilID As Guid, StartDate As Date,
                                     Optional ClearList As Boolean = True) _
                                    As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of LKPupilSchoolModel)
        Using proxy As New PupilSchoolProxy(UseMaster)
            If ClearList Then VmList.Clear()
            '   Get Lookup Models
            ServerReply = Await proxy.PupilSchoolLookupByPupilIDStartDateAsync(PupilID, StartDate)
            '   Return if error
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
            '   Create the Look Up View Models
            For Each lkp As LKPupilSchoolModel In ServerReply.ModelList
                ' Unlike the PupilID and SchoolID lookups, this loader does no duplicate check
                ' when ClearList is False.
                Dim PupilSchoolViewModel = New PupilSchoolViewModel(Me, True, Nothing, New LKPupilSchoolViewModel With {.LKPupilSchoolModel = lkp}, False)
                Await PupilSchoolViewModel.InitialiseDataloadAsync
            Next
        End Using

        RefreshCollectionList()
        Return New ServerReplyContext
    End Function
#End Region

#Region " Get Item / List Methods "
    ''' <summary>
    ''' Loads a single full record into the list and returns the server's reply unchanged.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Using proxy As New PupilSchoolProxy(UseMaster)
            Dim ServerReply = Await proxy.GetPupilSchoolModelAsync(ID)
            ' If the call fails or no model comes back, the method returns before VmList.Clear, so
            ' the current list survives.
            If ServerReply.Success = False OrElse ServerReply.Model Is Nothing Then Return ServerReply
            VmList.Clear()
            Await New PupilSchoolViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
            ' Lookups are loaded only for a non-dependency collection. LoadLookupsAsync in this
            ' class always returns True.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            '   Return Server Reply
            Return ServerReply
        End Using
    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        '   Put Server Call in a Using Statement so that the Proxy's Dispose function will be callled to close the Data Context
        Using proxy As New PupilSchoolProxy(UseMaster)
            ' Offset and Take page the results. IncludeArchive comes from the base class and
            ' controls whether archived records are included.
            Dim ServerReply = Await proxy.GetPupilSchoolModelListAsync(IncludeArchive, Offset, Take)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
            ' Uses LoadListAsync's default ClearList of True, so each page replaces the list
            ' rather than being appended to it.
            Await LoadListAsync(ServerReply)
            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, the opposite of the lookup loaders, so repeated calls
    ''' append to VmList.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(PupilID As Guid,
                                          Optional ClearList As Boolean = False) _
                                     As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        Using proxy As New PupilSchoolProxy(UseMaster)
            Dim ServerReply = Await proxy.GetPupilSchoolModelListByPupilIDAsync(PupilID)
            ' A failed call or a null ModelList returns before anything is loaded, and the list
            ' stays as it is.
            If ServerReply.Success = False OrElse ServerReply.ModelList Is Nothing Then Return ServerReply
            ' LoadListAsync does not check for duplicate keys, so appending the same records again
            ' creates further view models for them.
            Await LoadListAsync(ServerReply, ClearList)
            '   Load the LookupLists
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            '   Return Server Reply
            Return ServerReply
        End Using
    End Function

    Public Async Function GetItemsBySchoolIDAsync(SchoolID As Guid,
                                          Optional ClearList As Boolean = False) _
                                     As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        Using proxy As New PupilSchoolProxy(UseMaster)
            Dim ServerReply = Await proxy.GetPupilSchoolModelListBySchoolIDAsync(SchoolID)
            If ServerReply.Success = False OrElse ServerReply.ModelList Is Nothing Then Return ServerReply
            Await LoadListAsync(ServerReply, ClearList)
            '   Load the LookupLists
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            '   Return Server Reply
            Return ServerReply
        End Using
    End Function

    Public Async Function GetItemsByPupilIDStartDateAsync(PupilID As Guid, StartDate As Date,
                                          Optional ClearList As Boolean = False) _
                                     As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        Using proxy As New PupilSchoolProxy(UseMaster)
            Dim ServerReply = Await proxy.GetPupilSchoolModelListByPupilIDStartDateAsync(PupilID, StartDate)
            If ServerReply.Success = False OrElse ServerReply.ModelList Is Nothing Then Return ServerReply
            Await LoadListAsync(ServerReply, ClearList)
            '   Load the LookupLists
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            '   Return Server Reply
            Return ServerReply
        End Using
    End Function
#End Region

    ''' <summary>
    ''' Creates one full view model per returned model and then notifies both VmList and
    ''' VmFilteredList. It assumes ModelList is not Nothing when Success is True.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of PupilSchoolModel),
                                          Optional ClearList As Boolean = True) As Task
        '   Return if error
        If ServerReply.Success = False Then Exit Function
        '   Clear List if required
        If ClearList Then VmList.Clear()
        '   Create the View Models
        For Each itm In ServerReply.ModelList
            ' The same construction is used as in GetItemAsync: the full model is passed, with no
            ' lookup wrapper.
            Await New PupilSchoolViewModel(Me, True, itm).InitialiseDataloadAsync
        Next
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function

    ''' <summary>
    ''' Merges the given models into the list by PupilSchool key, updating existing view models and
    ''' creating missing ones. A Nothing list does nothing.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of PupilSchoolModel)) As Task
        If ItemList Is Nothing Then Exit Function
        For Each itm In ItemList
            ' Matching is by PupilSchool key only. When more than one view model shares the key,
            ' the first one found is updated.
            Dim vm = VmList.Where(Function(x) x.PupilSchool = itm.PupilSchool).FirstOrDefault
            If vm Is Nothing Then
                vm = New PupilSchoolViewModel(Me, True, itm)
            Else
                ' An existing view model keeps its identity and only has its ItemModel swapped, so
                ' bindings to that view model stay valid.
                vm.ItemModel = itm
            End If
            Await vm.InitialiseDataloadAsync
            ' Every merged item, new or existing, is initialised first and then has its linked
            ' tables fetched, in that order.
            Await vm.GetLinkedTablesAsync
        Next
    End Function
#End Region

#Region " Insert / Update / Delete Methods "
    ''' <summary>
    ''' ObjectStateAction chooses which pending states count as needing an update. Any failing step
    ''' returns its reply at once. With an empty VmList, no server call is made, the initial empty
    ''' reply is returned, and UpdateProgress is still raised.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply = New ServerReplyContext
        Using proxy As New PupilSchoolProxy(UseMaster)
            Dim UpdateModelList = New List(Of Tortenix.Xperios.Models.PupilSchoolModel)
            Dim IDList = New List(Of Guid)
            '   ========================================================
            '   Call Before Update Process User Code
            '   ========================================================
            For Each vm In VmList
                ' Runs for every item, changed or not, before anything is sent to the server. The
                ' first failure stops the whole update.
                ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync
                If ServerReply.Success = False Then Return ServerReply
            Next
            ' The batch update, lookup refresh and sync steps run only when at least one item
            ' needs an update under ObjectStateAction.
            If VmList.Any(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Then
                '   ========================================================
                '   Call Before Update User Code
                '   ========================================================
                For Each vm In VmList.Where(Function(x) x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
                    ServerReply = Await vm.BeforeUpdateUserCodeAsync
                    If ServerReply.Success = False Then Return ServerReply
                Next
                '   --------------------------------------------------------------------------
                '   ********************************************************
                '   Update Added and Modified Records
                '   ********************************************************
                '   Create List
                For Each vm In VmList.Where(Function(PupilSchoolViewModel) PupilSchoolViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(PupilSchoolViewModel) PupilSchoolViewModel.ItemModel).ToList
                    UpdateModelList.Add(vm)
                Next
                '   Update List
                If UpdateModelList.Count > 0 Then
                    ' All added and modified models are sent in a single call, so the batch
                    ' succeeds or fails as one reply.
                    ServerReply = Await proxy.UpdatePupilSchoolModelListAsync(UpdateModelList)
                    If ServerReply.Success = False Then Return ServerReply
                    '   --------------------------------------------------------------------------
                End If
                If ServerReply.Success = False Then Return ServerReply
                '   ********************************************************
                '   Get any Lookup List items
                '   ********************************************************
                If ServerReply.Success Then
                    ' After the update, the lookup model of each added or modified item is fetched
                    ' again so its lookup wrapper shows the saved values. A failed or empty lookup
                    ' reply leaves the old wrapper unchanged.
                    For Each vm In VmList.Where(Function(x) If(x IsNot Nothing AndAlso x.ItemModelBase IsNot Nothing, x.ItemModelBase.WasAddedOrModified, False))
                        Dim LkReply = Await proxy.PupilSchoolLookupItemAsync(vm.PupilSchool)
                        If LkReply.Success AndAlso CType(vm, PupilSchoolViewModel).LKPupilSchoolViewModel IsNot Nothing AndAlso LkReply.Model IsNot Nothing Then
                            CType(vm, PupilSchoolViewModel).LKPupilSchoolViewModel.LKPupilSchoolModel = LkReply.Model
                        End If
                    Next
                    If ServerReply.Success = False Then Return ServerReply
                End If

                '   ********************************************************
                '   Sync Updates : Pupil School
                '   ********************************************************
                UpdateModelList.Clear()
                '   Create List of record that need syncronising
                For Each vm As PupilSchoolViewModel In VmList
                    '       Check that the Dependant Viewmodel is present
                    If vm.LKPupilSchoolViewModel IsNot Nothing AndAlso vm.LKPupilSchoolViewModel.ModifyProperties Then
                        ' Added or modified is checked before deleted, so each item can land in
                        ' only one of the two sync lists. Items whose lookup wrapper is missing or
                        ' has ModifyProperties False are left out of the sync.
                        If CType(vm.ItemModel, Core.BaseModel).IsAddedOrModified Then
                            ' The sync copy carries only these six fields, built fresh from the
                            ' view model's current values rather than reusing its ItemModel.
                            Dim NewItem As New Tortenix.Xperios.Models.PupilSchoolModel
                            NewItem.PupilSchool = vm.PupilSchool
                            NewItem.SchoolID = vm.SchoolID
                            NewItem.PupilID = vm.PupilID
                            NewItem.EducationEstablishment = vm.EducationEstablishment
                            NewItem.StartDate = vm.StartDate
                            NewItem.EndDate = vm.EndDate
                            UpdateModelList.Add(NewItem)
                        Else
                            ' A deleted item is sent only as its PupilSchool key.
                            If vm.ItemModelBase.IsDeleted Then IDList.Add(vm.PupilSchool)
                        End If
                    End If
                Next

                If UpdateModelList.Count > 0 Then
                    ' The sync upserts run before the sync deletes. A failure in the upserts stops
                    ' the deletes from being sent.
                    ServerReply = Await proxy.UpdatePupilSchoolListToSyncAsync(True, UpdateModelList)
                    If ServerReply.Success = False Then Return ServerReply
                End If
                If IDList.Count > 0 Then
                    ServerReply = Await proxy.DeletePupilSchoolListToSyncAsync(True, IDList)
                    If ServerReply.Success = False Then Return ServerReply
                End If
            End If

            '   ========================================================
            '   Call After Update User Code
            '   ========================================================
            For Each vm In VmList.Where(Function(x) x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' Runs only for items that ended up added, modified or deleted, which is judged
                ' after the server update.
                ServerReply = Await vm.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then Return ServerReply
            Next
            ' One progress step per collection update, added only when every step inside the Using
            ' block succeeded.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End Using
        '   ========================================================
        '   Call After Update Process User Code
        '   ========================================================
        For Each vm In VmList
            ' Runs after the proxy has been disposed, for every item in VmList.
            ServerReply = Await vm.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                ' If a hook fails, that item's Modified flag is cleared and the method returns.
                ' AcceptAllChanges below is then skipped for every item.
                vm.Modified = False
                Return ServerReply
            End If
        Next
        ' ToList takes a snapshot first, so removing deleted items from VmList inside the loop
        ' does not change the sequence being walked.
        For Each vm In VmList.Where(Function(x) If(x IsNot Nothing AndAlso x.ItemModelBase IsNot Nothing, x.ItemModelBase.WasAddedOrModifiedOrDeleted, False)).ToList
            vm.ItemModel.AcceptAllChanges()
            ' AcceptAllChanges runs first, and the item is then removed from VmList if its state
            ' is still Deleted.
            If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then VmList.Remove(vm)
        Next

        '   ========================================================
        '   Return Servre Response
        '   ========================================================
        Return ServerReply
    End Function
#End Region

#Region " Lookup List Methods "
    ''' <summary>
    ''' This collection has no lookups of its own, so the method reports success straight away. The
    ''' Get loaders store the result in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        '   Default no lookups
        Return Await Task.FromResult(True)
    End Function
#Region " Pupil School "
    Public Async Function LoadLookupPupilSchoolsAsync(PupilID As Guid) As Task(Of ServerReplyContext)
        Dim client As New PupilSchoolProxy
        ' Builds a server filter from the pupil's key in the form PupilID='<guid text>'.
        Dim Pred = "PupilID='" & PupilID.ToString & "'"
        Dim ServerReply = Await client.PupilSchoolLookupAsync(Pred)
        If ServerReply.Success Then
            ' Records are processed in ascending StartDate order. VmList is not cleared first.
            For Each itm In ServerReply.ModelList.OrderBy(Function(x) x.StartDate)
                Dim lk = New PupilSchoolViewModel(Me, True, Nothing, New LKPupilSchoolViewModel With {.LKPupilSchoolModel = itm})
            Next
        End If
        ' RefreshCollectionList runs whether or not the server call succeeded, and the server's
        ' reply is returned unchanged.
        RefreshCollectionList(SetCurrentRecordEnum.Last)
        Return ServerReply
    End Function

#End Region

#Region " Schools "
    ''' <summary>
    ''' Loads the school list only once: after the first call LKSchoolList is no longer Nothing, so
    ''' later calls do nothing, even if the first server call failed.
    ''' </summary>
    Public Async Function LoadLookupSchoolsAsync() As Task
        '   Create the LookupList if it doesn't exist
        If LKSchoolList Is Nothing Then
            ' The empty list is assigned through the property setter, so its change notifications
            ' fire at this point. Schools are then added to that same list object, which raises no
            ' further LKSchoolList notification.
            LKSchoolList = New List(Of LKSchoolViewModel)
            Using client As New SchoolProxy
                Dim ServerReply = Await client.SchoolLookupAsync("")
                If ServerReply.Success Then
                    ' Schools are sorted by ContactName before being wrapped in LKSchoolViewModel.
                    For Each itm In ServerReply.ModelList.OrderBy(Function(x) x.ContactName)
                        Dim lk = New LKSchoolViewModel With {.LKSchoolModel = itm}
                        LKSchoolList.Add(lk)
                    Next
                End If
            End Using
        End If
    End Function
#End Region
#End Region

#End Region
End Class
