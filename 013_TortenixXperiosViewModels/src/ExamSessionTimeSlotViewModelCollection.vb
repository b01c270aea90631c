' Keeps a list of exam session time slot item view models and fills it from
' ExamSessionTimeSlotProxy in several ways: as lookup rows, as full models for one exam session or
' applicant, as a single item, or page by page. Each loader builds item view models with this
' collection as parent and awaits their InitialiseDataloadAsync before going on. VmList is the
' shared state that the loaders, the label and visibility properties and the save routine all read
' and change. UpdateListAsync saves in a fixed order of hook passes, server calls and change
' acceptance, and stops at the first failing reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ExamSessionTimeSlotViewModelCollection
    Inherits ListBaseViewModelCollection(Of ViewModels.ExamSessionTimeSlotViewModel)

#Region "ViewModel Constructors"
    ''' <summary>
    ''' SetRootViewModel runs before InitialiseViewModel so that initialisation can see the root.
    ''' IsDependancyViewModel defaults to True; only when it is False do GetItemAsync and the
    ''' GetItemsBy loaders also call LoadLookupsAsync.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub
#End Region

#Region "ViewModel Properties"
    ''' <summary>
    ''' Each column label first asks UserGetLabelDsc for a user-defined caption. Only when that
    ''' returns False does it fall back to the language string, with the English text as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property AllocatedSpaces_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("AllocatedSpaces", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return slabel
        End Get
    End Property
    Public ReadOnly Property AvailableSpaces_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("AvailableSpaces", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return slabel
        End Get
    End Property
    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("Duration", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return slabel
        End Get
    End Property
    Public ReadOnly Property ExamSession_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("ExamSession", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return slabel
        End Get
    End Property
    Public ReadOnly Property ExamSessionApplicant_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("ExamSessionApplicant", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return slabel
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
            End If
            Return slabel
        End Get
    End Property

    Public ReadOnly Property SlotTime_ColLabel As String
        Get
            Dim slabel As String = ""
            If UserGetLabelDsc("SlotTime", slabel) = False Then
                slabel = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return slabel
        End Get
    End Property

#End Region

#Region "ViewModel Subs and Functions"
    ''' <summary>
    ''' Adds at most one stage, however many items changed. Three changed items give UpdateStages +
    ''' 1, and no changed items leave it as it was. Items with no ItemModelBase, such as pure lookup
    ''' rows, are not counted.
    ''' </summary>
    Public Overloads Sub IncrementUpdateStages()
        If Me.RootViewModel Is Nothing = False Then
            If VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then MyBase.RootViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "Language Properties"
    ''' <summary>
    ''' Unlike the column labels above, these captions skip the user label override and come
    ''' straight from the language strings.
    ''' </summary>
    Public ReadOnly Property SlotTimeDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTimeDate_Label", "Slot Date")
        End Get
    End Property

    Public ReadOnly Property SlotTimeHrs_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTimeHrs_Label", "Hours")
        End Get
    End Property

    Public ReadOnly Property SlotTimeMins_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTimeMins_Label", "Minutes")
        End Get
    End Property

    ''' <summary>
    ''' Reads the same language key, "SlotTime", as SlotTime_ColLabel, but ignores any user-defined
    ''' label for it.
    ''' </summary>
    Public ReadOnly Property SlotTimeFormatted_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
        End Get
    End Property

#End Region

#Region "Boolean Properties"
    ''' <summary>
    ''' Requires RootViewModel to be an ExamSessionViewModel, because CType throws
    ''' InvalidCastException for another type. It is True only when the root is in edit mode and an
    ''' item is selected.
    ''' </summary>
    Public ReadOnly Property EditItemVisible As Boolean
        Get
            If CType(MyBase.RootViewModel, ExamSessionViewModel).EditModeVisible = True AndAlso Me.CurrentListViewModel IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region

#Region "Control Events"
    ''' <summary>
    ''' EditItemVisible depends on the current item, so its change is raised and the toolbar
    ''' refreshed each time the selection changes. The Boolean returned is whatever the base handler
    ''' gives.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ExamSessionTimeSlotViewModel) As Task(Of Boolean)
        MyBase.RaisePropertyChanged("EditItemVisible")
        Me.ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

#End Region

#Region "Lookup Data Loaders"

    ''' <summary>
    ''' Wraps the returned lookup model in an item view model with no full item model, only an LK
    ''' view model. That item is then made current. On failure the error context is copied into the
    ''' reply and ReplyObject stays unset. The Using block disposes the proxy on both paths.
    ''' </summary>
    Public Overloads Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ViewModels.ExamSessionTimeSlotViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of ViewModels.ExamSessionTimeSlotViewModel)

        Using clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
            Dim LookupReply = Await clsDataProxy.ExamSessionTimeSlotLookupItemAsync(ID)
            If LookupReply.Success = False Then
                ServerReply.SetError(LookupReply.ErrorContext, "")
            Else
                Dim NewListItemVM = New ViewModels.ExamSessionTimeSlotViewModel(Me, True, Nothing, New LKExamSessionTimeSlotViewModel With {.LKExamSessionTimeSlotModel = LookupReply.Model}, False)
                Await NewListItemVM.InitialiseDataloadAsync

                ServerReply.ReplyObject = NewListItemVM
                Await Me.SetCurrentListItemAsync(NewListItemVM)

            End If
        End Using

        Return ServerReply
    End Function

    ''' <summary>
    ''' With ClearList True the list is emptied before the server call, so a failed lookup leaves it
    ''' empty. The Predicate string is passed to the proxy unchanged.
    ''' </summary>
    Public Overloads Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                                              Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then MyBase.VmList.Clear()

        Using clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
            Dim LookupReply = Await clsDataProxy.ExamSessionTimeSlotLookupAsync(Predicate)
            If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext

            For Each Model In LookupReply.ModelList
                Dim NewListItemVM = New ViewModels.ExamSessionTimeSlotViewModel(Me, True, Nothing, New LKExamSessionTimeSlotViewModel With {.LKExamSessionTimeSlotModel = Model}, False)
                Await NewListItemVM.InitialiseDataloadAsync
            Next
        End Using

        ' KeepCurrent keeps the current record after the rebuilt list is refreshed. The two lookup
        ' loaders below do not make this call.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

        Return New ServerReplyContext
    End Function

#End Region

#Region "Model Data Loaders"
    ''' <summary>
    ''' When appending (ClearList False), rows whose ExamSessionTimeSlot key is already in VmList
    ''' are skipped. If the list holds slots A and B and the server returns A and C, only C is
    ''' built. With ClearList True the list was just emptied, so no check is needed.
    ''' </summary>
    Public Overloads Async Function GetLookupByExamSessionAsync(ByVal ExamSession As Guid,
                                                              Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then MyBase.VmList.Clear()

        Using clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
            Dim LookupReply = Await clsDataProxy.ExamSessionTimeSlotLookupByExamSessionAsync(ExamSession)
            If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext

            For Each Model In LookupReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.ExamSessionTimeSlot = Model.ExamSessionTimeSlot) = True Then Continue For
                Dim NewListItemVM = New ViewModels.ExamSessionTimeSlotViewModel(Me, True, Nothing, New LKExamSessionTimeSlotViewModel With {.LKExamSessionTimeSlotModel = Model}, False)
                Await NewListItemVM.InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same as the exam session lookup loader, but filtered by applicant, with the same duplicate
    ''' skip when appending.
    ''' </summary>
    Public Overloads Async Function GetLookupByExamSessionApplicantAsync(ByVal ExamSessionApplicant As Guid,
                                                              Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then MyBase.VmList.Clear()

        Using clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
            Dim LookupReply = Await clsDataProxy.ExamSessionTimeSlotLookupByExamSessionApplicantAsync(ExamSessionApplicant)
            If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext

            For Each Model In LookupReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.ExamSessionTimeSlot = Model.ExamSessionTimeSlot) = True Then Continue For
                Dim NewListItemVM = New ViewModels.ExamSessionTimeSlotViewModel(Me, True, Nothing, New LKExamSessionTimeSlotViewModel With {.LKExamSessionTimeSlotModel = Model}, False)
                Await NewListItemVM.InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The proxy here is not in a Using block. A failed reply is returned with VmList untouched. A
    ''' successful reply with no model also leaves the list as it was. Otherwise the list is
    ''' replaced by one item built from the full model with no LK view model.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim clsDataProxy As New ExamSessionTimeSlotProxy(UseMaster, False)
        Dim ModelReply = Await clsDataProxy.GetExamSessionTimeSlotModelAsync(ID)
        If ModelReply.Success = False Then Return ModelReply

        If ModelReply.Model Is Nothing = False Then
            MyBase.VmList.Clear()
            Dim NewListItemEVM As New ExamSessionTimeSlotViewModel(Me, True, ModelReply.Model, Nothing, False)
            Await NewListItemEVM.InitialiseDataloadAsync()

            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            MyBase.RaisePropertyChanged("VmList")
            MyBase.RaisePropertyChanged("VmFilteredList")
        End If

        Return ModelReply
    End Function

    ''' <summary>
    ''' Offset = 0 tells LoadListAsync to clear, so the first page replaces the list and later pages
    ''' append. For example, Offset 0 with Take 50 loads rows 1 to 50 into an empty list, and Offset
    ''' 50 then adds rows 51 to 100. The archive flag comes from XperiosViewModel.IncludeArchive.
    ''' </summary>
    Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionTimeSlotModel)

        Using clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
            ServerReply = Await clsDataProxy.GetExamSessionTimeSlotModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, unlike the lookup loaders, so repeated calls append. There
    ''' is no duplicate-key skip on this path. Lookups are loaded for a non-dependency collection
    ''' even when the server reply failed.
    ''' </summary>
    Public Overloads Async Function GetItemsByExamSessionAsync(ByVal ExamSession As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionTimeSlotModel)

        Dim clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
        ServerReply = Await clsDataProxy.GetExamSessionTimeSlotModelListByExamSessionAsync(ExamSession)
        Await LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' Applicant variant of GetItemsByExamSessionAsync, with the same append default and the same
    ''' lookup loading.
    ''' </summary>
    Public Overloads Async Function GetItemsByExamSessionApplicantAsync(ByVal ExamSessionApplicant As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionTimeSlotModel)

        Dim clsDataProxy As New DataProxy.ExamSessionTimeSlotProxy(UseMaster, False)
        ServerReply = Await clsDataProxy.GetExamSessionTimeSlotModelListByExamSessionApplicantAsync(ExamSessionApplicant)
        Await LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' A failed reply leaves the list exactly as it was. The clear only happens after success, so a
    ''' failed page never empties the view. The two notifications make bound views re-read both the
    ''' full list and the filtered list.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ExamSessionTimeSlotModel),
                                         Optional ByVal ClearList As Boolean = True) As Task

        If ServerReply.Success = False Then Return

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        For Each Model As Models.ExamSessionTimeSlotModel In ServerReply.ModelList
            Await (New ExamSessionTimeSlotViewModel(Me, True, Model, Nothing, False)).InitialiseDataloadAsync()
        Next

        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")
    End Function

    ''' <summary>
    ''' Merges by ExamSessionTimeSlot key without clearing. If the list holds A and B and ItemList
    ''' holds B and C, B gets the new model, C is created and A stays. Every matched or new item is
    ''' re-initialised and then has its linked tables loaded, in that order.
    ''' </summary>
    Public Overloads Async Function LoadDependantListAsync(ByVal ItemList As Generic.List(Of ExamSessionTimeSlotModel)) As Task
        Dim vm As ExamSessionTimeSlotViewModel

        For Each Model As Models.ExamSessionTimeSlotModel In ItemList
            vm = MyBase.VmList.Where(Function(x) x.ExamSessionTimeSlot = Model.ExamSessionTimeSlot).FirstOrDefault
            If vm Is Nothing Then
                vm = New ViewModels.ExamSessionTimeSlotViewModel(Me, True, Model, Nothing, False)
            Else
                vm.ItemModel = Model
            End If

            Await (vm).InitialiseDataloadAsync()

            Await (vm).GetLinkedTablesAsync
        Next
    End Function

    ''' <summary>
    ''' Runs in stages, and any failing reply is returned at once, so no later stage runs. Order:
    ''' before-process hooks, before-update hooks, list save, lookup refresh, sync copies,
    ''' after-update hooks, progress, after-process hooks, accept changes.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AllModifyActions) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim clsDataProxy As New ExamSessionTimeSlotProxy(UseMaster, False)
        Dim ModelsToCreate As New Generic.List(Of ExamSessionTimeSlotModel)
        Dim ModelsToArchive As New Generic.List(Of System.Guid)

        ' The process hooks run on every item, changed or not.
        For Each vm In MyBase.VmList
            ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next

        ' Only items needing an update for the given ObjectStateAction get this hook. It runs
        ' before ModelList is built, so model changes made by the hooks are saved.
        For Each vm In MyBase.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await vm.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        Dim ModelList = MyBase.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(x) x.ItemModel).ToList
        ' With nothing to save, the server calls, the sync and the progress step are skipped. The
        ' after-process hooks and change acceptance below still run.
        If ModelList.Count > 0 Then
            ServerReply = Await clsDataProxy.UpdateExamSessionTimeSlotModelListAsync(ModelList)
            If ServerReply.Success = False Then Return ServerReply

            If ServerReply.Success = True Then
                ' After the save, the lookup row of each added or modified item is fetched again,
                ' so displayed lookup values match the server. A failed or empty lookup is ignored
                ' and keeps the old row.
                For Each pviewmodel In MyBase.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim lookupreply = Await clsDataProxy.ExamSessionTimeSlotLookupItemAsync(pviewmodel.ExamSessionTimeSlot)
                    If lookupreply.Success AndAlso pviewmodel.LKExamSessionTimeSlotViewModel IsNot Nothing AndAlso lookupreply.Model IsNot Nothing Then
                        pviewmodel.LKExamSessionTimeSlotViewModel.LKExamSessionTimeSlotModel = lookupreply.Model
                    End If
                Next
            Else
                Return ServerReply
            End If

            ' Sync copies are made only for items whose LK view model has ModifyProperties set.
            ' Select Case True takes the first true case: added or modified items give a copy of
            ' the seven slot fields, and deleted ones give only their key.
            For Each pviewmodel In MyBase.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If pviewmodel.LKExamSessionTimeSlotViewModel IsNot Nothing AndAlso pviewmodel.LKExamSessionTimeSlotViewModel.ModifyProperties = True Then
                    Select Case True
                        Case pviewmodel.ItemModel.IsAddedOrModified
                            Dim sitem = New ExamSessionTimeSlotModel
                            sitem.ExamSessionTimeSlot = pviewmodel.ExamSessionTimeSlot
                            sitem.ExamSession = pviewmodel.ExamSession
                            sitem.SlotTime = pviewmodel.SlotTime
                            sitem.AvailableSpaces = pviewmodel.AvailableSpaces
                            sitem.AllocatedSpaces = pviewmodel.AllocatedSpaces
                            sitem.Duration = pviewmodel.Duration
                            sitem.ExamSessionApplicant = pviewmodel.ExamSessionApplicant
                            ModelsToCreate.Add(sitem)
                        Case pviewmodel.ItemModelBase.IsDeleted
                            ModelsToArchive.Add(pviewmodel.ExamSessionTimeSlot)
                    End Select
                End If
            Next

            ' Creates are sent before archives, each only when its list is non-empty. Both calls
            ' pass True as the first argument.
            If ModelsToCreate.Count > 0 Then
                ServerReply = Await clsDataProxy.UpdateExamSessionTimeSlotListToSyncAsync(True, ModelsToCreate)
                If ServerReply.Success = False Then Return ServerReply
            End If
            If ModelsToArchive.Count > 0 Then
                ServerReply = Await clsDataProxy.DeleteExamSessionTimeSlotListToSyncAsync(True, ModelsToArchive)
                If ServerReply.Success = False Then Return ServerReply
            End If

            ' The after-update hook covers items that were added, modified or deleted in this
            ' save.
            For Each vm In MyBase.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ServerReply = Await vm.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then Return ServerReply
            Next

            ' Progress rises by one per list save, not once per item.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End If

        ' A failing after-process hook clears that item's Modified flag before the reply is
        ' returned. Later items are not processed.
        For Each vm In MyBase.VmList
            ServerReply = Await vm.AfterUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then
                vm.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot because the loop removes items from VmList. Enumerating the live
        ' query while removing would throw. Items whose state is still Deleted after
        ' AcceptAllChanges are removed from the list.
        For Each evm In MyBase.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            evm.ItemModel.AcceptAllChanges()
            If evm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                MyBase.VmList.Remove(evm)
            End If
        Next

        Return ServerReply
    End Function

    ''' <summary>
    ''' This collection has no lookups of its own, so the result is always True, and LookupsLoaded
    ''' becomes True wherever this is awaited.
    ''' </summary>
    Public Overloads Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
