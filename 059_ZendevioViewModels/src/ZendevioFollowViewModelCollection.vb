' Wraps a list of ZendevioFollow view models that are filled from ZendevioFollowProxy, edited, and
' saved back in one batch. The load methods fetch models by ID, by page or by a parent key, wrap
' each one in a view model, and refresh the collection. UpdateListAsync sends only rows whose
' state needs saving, then runs per-row user code, accepts changes and drops deleted rows. The
' parent updateable view model is shared state: IncrementUpdateStages adds a stage only when some
' row has pending changes, and UpdateListAsync adds progress only when it actually sent a list, so
' the two counts can be compared.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.DataEnums

Public Class ZendevioFollowViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioFollowViewModel)


#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no separate ParentViewModel is given, the updateable parent also serves as
    ''' ParentViewModel. Both parents and the container are set before InitialiseViewModel and
    ''' DefineMenuToolBar run, so those calls can rely on them.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        MyBase.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
#End Region


#Region "Updates"

    ''' <summary>
    ''' Nothing happens without an updateable parent. Rows with no ItemModelBase are ignored, and
    ''' several changed rows still add one stage, not one per row.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not ParentUpdateableViewModel Is Nothing Then
            If (From x In VmList
                Where Not x.ItemModelBase Is Nothing AndAlso
                    x.ItemModelBase.IsAddedOrModifiedOrDeleted
                   ).Count <> 0 Then
                ParentUpdateableViewModel.UpdateStages += 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each read builds a fresh collection holding one design-mode item, so callers never share an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioFollowViewModelCollection_DesignMode As ZendevioFollowViewModelCollection
        Get
            Dim DesignCollection As New ZendevioFollowViewModelCollection
            DesignCollection.VmList.Add(ZendevioFollowViewModel.ZendevioFollowViewModel_DesignMode)
            Return DesignCollection
        End Get
    End Property


    ''' <summary>
    ''' Failures return at once and skip the AcceptAllChanges step at the end, so rows keep their
    ''' pending state and can be saved again. With nothing to send and an empty VmList, the default
    ''' reply created here is returned.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Update) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext

        Using ZendevioFollowProxy As New ZendevioFollowProxy(UseMaster)
        Dim updatedList = (From ZendevioFollowViewModel In VmList
                          Where Not ZendevioFollowViewModel.ItemModelBase Is Nothing AndAlso
                              ZendevioFollowViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                          Select ZendevioFollowViewModel.ItemModel).ToList

        ' The proxy call, the after-update hooks and the progress count happen only when at least
        ' one row needs saving for the given ObjectStateAction.
        If updatedList.Count > 0 Then
            ServerReply = Await ZendevioFollowProxy.UpdateZendevioFollowListAsync(updatedList)
            If Not ServerReply.Success Then
                Return ServerReply
            End If

            ' Only rows flagged as just added, modified or deleted get AfterUpdateUserCodeAsync.
            ' The first failure stops the loop and returns that reply.
            For Each Vm In (From x In VmList Where
                                Not x.ItemModelBase Is Nothing AndAlso
                                x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                ServerReply = Await Vm.AfterUpdateUserCodeAsync
                If ServerReply.Success Then

                Else
                    Return ServerReply
                End If
            Next

            If Not ParentUpdateableViewModel Is Nothing Then
                ParentUpdateableViewModel.UpdateProgress += 1
            End If

        End If
        End Using

        ' This runs for every row, including rows that were never sent. On failure only that row
        ' has Modified cleared before returning, and later rows are not processed.
        For Each Vm In VmList
            ServerReply = Await Vm.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success Then

            Else
                Vm.Modified = False
                Return ServerReply
            End If
        Next

        ' The query result is copied with ToList so that removing deleted rows from VmList inside
        ' the loop does not change the sequence being enumerated.
        For Each Vm In (From x In VmList Where
                            Not x.ItemModelBase Is Nothing AndAlso
                                x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            Vm.ItemModel.AcceptAllChanges()

            ' Rows still marked Deleted at this point have been saved as deletions, so their view
            ' models leave the list.
            If Vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(Vm)
            End If
        Next

        Return ServerReply
    End Function

#End Region
#Region "Lookups"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to fetch, so this simply reports them as loaded.
        Return Await Task.FromResult(True)
    End Function
#End Region
#Region "Subs Functions"
    'Loads a ZendevioFollowModel by ID and creates a new view model for it in the cleared VmList
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerModelReply As ServerModelReplyContext(Of ZendevioFollowModel)
        Using ZendevioFollowProxy As New ZendevioFollowProxy(UseMaster)
            ServerModelReply = Await ZendevioFollowProxy.GetZendevioFollowAsync(ID)
        End Using

        ' The list is cleared only when the reply succeeded and carried a model. A failed or empty
        ' reply leaves the current rows untouched.
        If ServerModelReply.Success Then
            If Not ServerModelReply.Model Is Nothing Then
                VmList.Clear()

                Dim ZendevioFollowViewModel As ZendevioFollowViewModel =
                    New ZendevioFollowViewModel(
                    Me,
                    True,
                    ServerModelReply.Model,
                    Nothing,
                    True)

                Await ZendevioFollowViewModel.InitialiseDataloadAsync

                ' Lookups are loaded only when this collection stands on its own. As a dependency,
                ' the owning view model is left to handle them.
                If IsDependancyViewModel Then
                    'do nothing

                Else

                    Dim ThisViewModel As ZendevioFollowViewModelCollection = Me
                    ThisViewModel.LookupsLoaded =
                        Await LoadLookupsAsync()
                End If

                ' The list and filtered list notifications follow RefreshCollectionList, so bound
                ' views see the rebuilt collection.
                RefreshCollectionList(SetCurrentRecordEnum.CREATE_NEW)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")


            End If
        End If

        Return ServerModelReply
    End Function
#End Region


#Region "Lists"

    'Loads a list of ZendevioFollowViewModels.
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioFollowModel)

        Using ZendevioFollowProxy = New ZendevioFollowProxy(UseMaster)
            ServerReply =
                Await ZendevioFollowProxy.GetZendevioFollowListAsync(False, Offset, Take)
            ' Offset = 0 decides clearing: Offset 0 starts a fresh list, while Offset 20 with Take
            ' 20 keeps the first page and adds the next 20 rows.
            Await LoadListAsync(ServerReply, Offset = 0)
        End Using

        Return ServerReply.ToServerReplyContext()
    End Function

    'Loads a list of ZendevioFollowViewModels by ZendevioID (Parent Model)         
    Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioFollowModel)
        Using ZendevioFollowProxy As New ZendevioFollowProxy(UseMaster)
            ServerReply = Await ZendevioFollowProxy.GetZendevioFollowByZendevioIDAsync(ZendevioID)
        End Using

        ' The list is always cleared here. Lookups below are loaded even if the reply failed,
        ' because that branch only checks IsDependancyViewModel.
        Await LoadListAsync(ServerReply, True)

        If IsDependancyViewModel Then
            'do nothing

        Else
            Dim ThisViewModel As ZendevioFollowViewModelCollection = Me
            ThisViewModel.LookupsLoaded =
                Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function


    'Loads a list of ZendevioFollowViewModels by FollowingZendevioID (Parent Model)         
    Public Async Function GetItemsByFollowingZendevioIDAsync(FollowingZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioFollowModel)
        Using ZendevioFollowProxy As New ZendevioFollowProxy(UseMaster)
            ServerReply = Await ZendevioFollowProxy.GetZendevioFollowByFollowingZendevioIDAsync(FollowingZendevioID)
        End Using

        ' Same flow as the ZendevioID lookup: clear, rebuild, then load lookups unless this is a
        ' dependency collection.
        Await LoadListAsync(ServerReply, True)

        If IsDependancyViewModel Then
            'do nothing

        Else
            Dim ThisViewModel As ZendevioFollowViewModelCollection = Me
            ThisViewModel.LookupsLoaded =
                Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function


    'Loads a list of ZendevioFollowViewModels by FollowingZendevioGroup (Parent Model)         
    Public Async Function GetItemsByFollowingZendevioGroupAsync(FollowingZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioFollowModel)
        Using ZendevioFollowProxy As New ZendevioFollowProxy(UseMaster)
            ServerReply = Await ZendevioFollowProxy.GetZendevioFollowByFollowingZendevioGroupAsync(FollowingZendevioGroup)
        End Using

        ' Same flow again, keyed on the group value instead of an ID.
        Await LoadListAsync(ServerReply, True)

        If IsDependancyViewModel Then
            'do nothing

        Else
            Dim ThisViewModel As ZendevioFollowViewModelCollection = Me
            ThisViewModel.LookupsLoaded =
                Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function


    'Refreshes the list with an updated list from a Proxy.
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioFollowModel),
                                         Optional ClearList As Boolean = True) As Task

        ' On failure VmList is neither cleared nor rebuilt and no list notifications are raised.
        ' RefreshCollectionList below still runs either way.
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If

            ' Every model in the reply gets its own view model with this collection as parent, and
            ' is initialised before the next one is built, in reply order.
            For Each ZendevioFollowModel In ServerReply.ModelList
                Dim ZendevioFollowViewModel As ZendevioFollowViewModel =
                    New ZendevioFollowViewModel(
                        Me,
                        True,
                        ZendevioFollowModel,
                        Nothing,
                        True)

                Await ZendevioFollowViewModel.InitialiseDataloadAsync
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        RefreshCollectionList(SetCurrentRecordEnum.CREATE_NEW)

    End Function


    Public Async Function LoadDependantListAsync(ItemList As List(Of ZendevioFollowModel)) As Task

        'Refresh saved items
        For Each ZendevioFollowModel In ItemList
            ' Rows are matched on ZendevioFollow. A match gets the new model swapped in. Rows in
            ' VmList that are absent from ItemList are left as they are.
            Dim ZendevioFollowViewModel As ZendevioFollowViewModel =
                (From x In VmList
                 Where x.ZendevioFollow = ZendevioFollowModel.ZendevioFollow).FirstOrDefault

            If ZendevioFollowViewModel Is Nothing Then
                ZendevioFollowViewModel =
                    New ZendevioFollowViewModel(
                        Me,
                        True,
                        ZendevioFollowModel,
                        Nothing,
                        True)
            Else
                ZendevioFollowViewModel.ItemModel = ZendevioFollowModel
            End If

            ' New and reused view models both go through initialisation and linked-table loading,
            ' so a swapped-in model gets its dependent data again.
            Await ZendevioFollowViewModel.InitialiseDataloadAsync
            Await ZendevioFollowViewModel.GetLinkedTablesAsync

        Next

        ' This refreshes without clearing, so rows matched above keep their place and unmatched
        ' rows stay.
        RefreshCollectionList(SetCurrentRecordEnum.CREATE_NEW)

    End Function

#End Region


End Class
