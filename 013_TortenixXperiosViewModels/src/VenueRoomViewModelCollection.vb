' Keeps a list of venue room view models in step with the server through VenueRoomProxy, which is
' opened per call with UseMaster. Full models and lookup models are loaded either by ID, by page,
' by venue or by lookup predicate, and each becomes a VenueRoomViewModel built with this
' collection as its parent. UpdateListAsync pushes pending changes through a fixed sequence of
' user code hooks, a batch update, lookup refresh and sync calls, then accepts the changes
' locally. Column label properties supply user-defined captions with language-file fallbacks. When
' the collection is not a dependency, loads also trigger LoadLookupsAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class VenueRoomViewModelCollection
    Inherits ListBaseViewModelCollection(Of VenueRoomViewModel)

    ''' <summary>
    ''' Root, parent and dependency flag are assigned before InitialiseViewModel runs, so
    ''' initialisation already sees them; the flag defaults to True, which makes item and venue
    ''' loads skip LoadLookupsAsync.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region " Column Translateion Properties"

    ''' <summary>
    ''' A user-defined label wins; only when UserGetLabelDsc returns False is the language string
    ''' looked up, with "Room" as its default text.
    ''' </summary>
    Public ReadOnly Property RoomDsc_ColLabel As String
        Get
            Dim strColLabel As String = ""
            If Not UserGetLabelDsc("RoomDsc", strColLabel) Then
                strColLabel = XperiosLanguage.GetLanguageString("RoomDsc", "Room")
            End If
            Return strColLabel
        End Get
    End Property

    Public ReadOnly Property VenueID_ColLabel As String
        Get
            Dim strColLabel As String = ""
            If Not UserGetLabelDsc("VenueID", strColLabel) Then
                strColLabel = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return strColLabel
        End Get
    End Property
    Public ReadOnly Property VenueRoom_ColLabel As String
        Get
            Dim strColLabel As String = ""
            If Not UserGetLabelDsc("VenueRoom", strColLabel) Then
                strColLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return strColLabel
        End Get
    End Property

#End Region

#Region " Data Access"

    ''' <summary>
    ''' Adds at most one stage per call, whatever the number of changed items: three modified rooms
    ''' and one deleted room still raise UpdateStages by exactly one, and no pending change leaves
    ''' it untouched.
    ''' </summary>
    Public Overloads Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a failed reply or a missing model the existing list is kept as it is and the reply is
    ''' still returned; on success the list is emptied so that only the fetched room remains.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim gr As ServerModelReplyContext(Of VenueRoomModel)
        Using pr As New VenueRoomProxy(UseMaster)
            gr = Await pr.GetVenueRoomModelAsync(ID)
        End Using
        If gr.Success AndAlso gr.Model IsNot Nothing Then
            VmList.Clear()
            ' The new view model gets this collection as its parent and is not added to VmList in
            ' this method.
            Await New VenueRoomViewModel(Me, True, gr.Model).InitialiseDataloadAsync()

            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return gr
    End Function

    ''' <summary>
    ''' Offset 0 clears the list before loading, so the first page replaces the contents; a later
    ''' call such as Offset 50, Take 50 appends to what is already there.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim rr As ServerModelListReplyContext(Of VenueRoomModel)
        Using pr As New VenueRoomProxy(UseMaster)
            rr = Await pr.GetVenueRoomModelListAsync(IncludeArchive, Offset, Take)
            Await LoadListAsync(rr, Offset = 0)
            Return rr.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so rooms for several venues can be gathered into one list
    ''' by repeated calls.
    ''' </summary>
    Public Async Function GetItemsByVenueIDAsync(VenueID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VenueRoomModel))
        Dim gr As ServerModelListReplyContext(Of VenueRoomModel)
        Using pr As New VenueRoomProxy(UseMaster)
            gr = Await pr.GetVenueRoomModelListByVenueIDAsync(VenueID)
        End Using
        Await LoadListAsync(gr, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return gr
    End Function

    ''' <summary>
    ''' A failed reply changes nothing and raises no change notification; ClearList defaults to True
    ''' for callers that omit it.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of VenueRoomModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If
            For Each dr In ServerReply.ModelList
                Await New VenueRoomViewModel(Me, True, dr).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Rooms are matched on their VenueRoom key: an existing view model takes the new model in
    ''' place, otherwise a new one is created, and either way it is reinitialised and its linked
    ''' tables are fetched.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of VenueRoomModel)) As Task
        For Each dr In ItemList
            Dim vm = VmList.Where(Function(x) x.VenueRoom = dr.VenueRoom).FirstOrDefault
            If vm Is Nothing Then
                vm = New VenueRoomViewModel(Me, True, dr)
            Else
                vm.ItemModel = dr
            End If
            Await vm.InitialiseDataloadAsync()

            Await vm.GetLinkedTablesAsync()
        Next
    End Function


    ''' <summary>
    ''' The first failing step returns its reply at once, and later steps, including accepting
    ''' changes, do not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.DefaultAction) As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext
        Dim tr = New ServerReplyContext
        Using pr = New VenueRoomProxy(UseMaster)
            Dim VmModelList As New List(Of VenueRoomModel)
            Dim VmDeleteList As New List(Of Guid)

            ' Every item runs this hook, whether or not it has changes, before any server call is
            ' made.
            For Each vm In VmList
                sr = Await vm.BeforeUpdateProcessUserCodeAsync
                tr = sr
                If Not tr.Success Then
                    Return tr
                End If
            Next

            ' Process User Code
            For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                sr = Await vm.BeforeUpdateUserCodeAsync
                tr = sr
                If Not tr.Success Then
                    Return tr
                End If
            Next

            ' Only models that need updating for the given ObjectStateAction are sent, all in one
            ' batch call; an empty batch skips the server call, the lookup refresh, the sync
            ' calls, the after-update hooks and the progress step.
            Dim UpdateList As List(Of VenueRoomModel) = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList
            If UpdateList.Count Then
                Dim ur As ServerReplyContext = Await pr.UpdateVenueRoomModelListAsync(UpdateList)
                If Not ur.Success Then
                    Return ur
                End If

                ' Update LK Models
                If tr.Success Then
                    Dim lkr As ServerLKModelReplyContext(Of LKVenueRoomModel)
                    ' Each saved item refetches its lookup model so that the displayed lookup
                    ' values reflect the server's copy.
                    For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                        lkr = Await pr.VenueRoomLookupItemAsync(vm.VenueRoom)
                        If lkr.Success AndAlso vm.LKVenueRoomViewModel IsNot Nothing AndAlso lkr.Model IsNot Nothing Then
                            vm.LKVenueRoomViewModel.LKVenueRoomModel = lkr.Model
                        End If
                    Next
                Else
                    Return tr
                End If

                ' Check Updates for ID Changes
                Dim vmr As VenueRoomModel
                ' Only items whose lookup view model has ModifyProperties set take part in sync:
                ' added or modified rooms are copied as key, venue and description into a new
                ' model, and deleted rooms contribute only their key.
                For Each NewVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    If NewVM.LKVenueRoomViewModel IsNot Nothing AndAlso NewVM.LKVenueRoomViewModel.ModifyProperties Then
                        If NewVM.ItemModel.IsAddedOrModified Then
                            vmr = New VenueRoomModel
                            vmr.VenueRoom = NewVM.VenueRoom
                            vmr.VenueID = NewVM.VenueID
                            vmr.RoomDsc = NewVM.RoomDsc
                            VmModelList.Add(vmr)
                        ElseIf NewVM.ItemModelBase.IsDeleted Then
                            VmDeleteList.Add(NewVM.VenueRoom)
                        End If
                    End If
                Next
                ' Updates are synced before deletes, and each sync call runs only when its list
                ' holds at least one entry.
                If VmModelList.Count Then
                    Dim updr As ServerReplyContext = Await pr.UpdateVenueRoomListToSyncAsync(True, VmModelList)
                    If Not updr.Success Then
                        Return updr
                    End If
                End If
                If VmDeleteList.Count > 0 Then
                    Dim dr As ServerReplyContext = Await pr.DeleteVenueRoomListToSyncAsync(True, VmDeleteList)
                    If Not dr.Success Then
                        Return dr
                    End If
                End If

                For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    sr = Await vm.AfterUpdateUserCodeAsync
                    tr = sr
                    If Not tr.Success Then
                        Return tr
                    End If
                Next

                ' Progress goes up by one per call that sent a batch, not per item saved.
                If RootViewModel IsNot Nothing Then
                    RootViewModel.UpdateProgress += 1
                End If
            End If

            ' Like the first hook pass, this one runs for every item, and it runs even when no
            ' batch was sent.
            For Each vm In VmList
                sr = Await vm.AfterUpdateProcessUserCodeAsync
                tr = sr
                If Not tr.Success Then
                    vm.Modified = False
                    Return tr
                End If
            Next

            ' Keep Changes in Sync
            For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
                vm.ItemModel.AcceptAllChanges()
                If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                    VmList.Remove(vm)
                End If
            Next

        End Using
        Return tr
    End Function

    ''' <summary>
    ''' No lookups are needed for venue rooms, so this completes at once with True.
    ''' </summary>
    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of VenueRoomViewModel))
        Dim gr As New ServerObjectReplyContext(Of VenueRoomViewModel)
        Using pr As New VenueRoomProxy(UseMaster)
            Dim lg = Await pr.VenueRoomLookupItemAsync(ID)
            If Not lg.Success Then
                gr.SetError(lg.ErrorContext)
                Return gr
            End If

            ' The view model holds only the lookup model, with no full item model, and is made the
            ' current list item.
            Dim vm = New VenueRoomViewModel(Me, True, Nothing, New LKVenueRoomViewModel With {.LKVenueRoomModel = lg.Model})
            Dim [or] = Await vm.InitialiseDataloadAsync()
            gr.ReplyObject = vm

            Await SetCurrentListItemAsync(vm)
        End Using
        Return gr
    End Function

    ''' <summary>
    ''' The list is cleared before the server call, so a failed lookup leaves it empty; an empty
    ''' Predicate is passed to the proxy as it stands.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim lkr As ServerLKModelListReplyContext(Of LKVenueRoomModel)
        If ClearList Then
            VmList.Clear()
        End If
        Using lkp As New VenueRoomProxy(UseMaster)
            lkr = Await lkp.VenueRoomLookupAsync(Predicate)
            If Not lkr.Success Then
                Return lkr.ToServerReplyContext
            End If
            For Each ldr In lkr.ModelList
                Await New VenueRoomViewModel(Me, True, Nothing, New LKVenueRoomViewModel With {.LKVenueRoomModel = ldr}).InitialiseDataloadAsync()
            Next
        End Using
        RefreshCollectionList()
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' With ClearList False, rooms already present by VenueRoom key are skipped, so repeated calls
    ''' for the same venue add no duplicates; with ClearList True every returned room is added.
    ''' </summary>
    Public Async Function GetLookupByVenueIDAsync(ByVal VenueID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim lkr As ServerLKModelListReplyContext(Of LKVenueRoomModel)
        If ClearList Then
            VmList.Clear()
        End If
        Using lkp As New VenueRoomProxy(UseMaster)

            lkr = Await lkp.VenueRoomLookupByVenueIDAsync(VenueID)
            If Not lkr.Success Then
                Return lkr.ToServerReplyContext
            End If
            For Each ldr In lkr.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.VenueRoom = ldr.VenueRoom) = False Then
                    Await New VenueRoomViewModel(Me, True, Nothing, New LKVenueRoomViewModel With {.LKVenueRoomModel = ldr}).InitialiseDataloadAsync()
                End If
            Next

        End Using
        Return New ServerReplyContext
    End Function

#End Region


End Class
