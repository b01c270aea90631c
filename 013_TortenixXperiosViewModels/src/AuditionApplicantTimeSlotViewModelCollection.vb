' Holds a list of audition applicant time slot item view models and fills it from
' AuditionApplicantTimeSlotProxy, either as full models (by ID, paged, or by parent applicant or
' time slot) or as lighter lookup models. Each call opens its own proxy, creates one item view
' model per returned model with this collection as owner, and awaits that item's data load. Loads
' that return a list either clear VmList or merge into it, depending on a flag. UpdateListAsync
' sends changes back in a fixed order: before-update hooks, a batch save, a lookup refresh, a sync
' push, after-update hooks, then accepting changes and dropping deleted items. Root and parent
' view models are set once in the constructor and are used to report update stages and progress.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#Region " CLASS: AuditionApplicantTimeSlotViewModelCollection - Audition Applicant Time Slot Collection "

''' <summary>
''' Collection view model over AuditionApplicantTimeSlotViewModel items, built on the shared list
''' base that supplies VmList, VmFilteredList and the lookup flags.
''' </summary>
Public Class AuditionApplicantTimeSlotViewModelCollection
     Inherits ListBaseViewModelCollection(Of AuditionApplicantTimeSlotViewModel)

#Region " Constructors "

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, which stops the load methods from loading lookups
    ''' themselves. InitialiseViewModel is called last, so it sees the root, parent and flags
    ''' already set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property AuditionApplicant_ColLabel As String
        Get
            Dim _Value As String = ""
            ' A user-defined label description wins when one exists. Otherwise the language string
            ' is used, with the English text as its default. The other two label properties follow
            ' the same pattern.
            If UserGetLabelDsc("AuditionApplicant", _Value) = False Then _Value = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Return _Value
        End Get
    End Property
    Public ReadOnly Property AuditionApplicantTimeSlot_ColLabel As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("AuditionApplicantTimeSlot", _Value) = False Then _Value = XperiosLanguage.GetLanguageString("AuditionApplicantTimeSlot", "Audition Applicant Time Slot")
            Return _Value
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_ColLabel As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("AuditionTimeSlot", _Value) = False Then _Value = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            Return _Value
        End Get
    End Property

#End Region

#Region " Management Functions "

    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            ' Items with no ItemModelBase yield Nothing, which Where treats as not matching.
            ' UpdateStages rises by one per collection, not per item: three modified items still
            ' add only 1.
            If Me.VmList.Where(Function(x) x.ItemModelBase?.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

#Region " Get Data Functions "

    ' "AuditionApplicantTimeSlot"
    Public Async Function GetLookupByAuditionTimeSlotAsync(AuditionTimeSlot As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the proxy call, so if the call fails with ClearList True, the
        ' list is left empty.
        If ClearList Then Me.VmList.Clear()
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            Dim _response = Await _proxy.AuditionApplicantTimeSlotLookupByAuditionTimeSlotAsync(AuditionTimeSlot)
            If _response.Success = False Then Return _response.ToServerReplyContext
            For Each _item In _response.ModelList
                If ClearList = False Then
                    ' When merging into the existing list, any key already present is skipped so
                    ' the same time slot never appears twice.
                    If Me.VmList.Any(Function(x) x.AuditionApplicantTimeSlot = _item.AuditionApplicantTimeSlot) = True Then Continue For
                End If
                ' The item is created with no full model, only a lookup wrapper around the
                ' returned lookup model.
                Await New AuditionApplicantTimeSlotViewModel(Me, True, Nothing, New LKAuditionApplicantTimeSlotViewModel With {.LKAuditionApplicantTimeSlotModel = _item}).InitialiseDataloadAsync()
            Next
        End Using
        ' Returns a new reply context rather than the proxy response, once every item has loaded.
        Return New ServerReplyContext
    End Function

#End Region

#Region " Get Item Functions "

    Public Overloads Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim _response As ServerModelReplyContext(Of AuditionApplicantTimeSlotModel)
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            _response = Await _proxy.GetAuditionApplicantTimeSlotModelAsync(ID)
        End Using
        ' The list is cleared only after a successful reply that has a model, so a failed fetch or
        ' a missing record keeps the current items.
        If _response.Success = False OrElse _response.Model Is Nothing Then Return _response
        Me.VmList.Clear()
        Await New AuditionApplicantTimeSlotViewModel(Me, True, _response.Model).InitialiseDataloadAsync()
        ' Lookups load only for a stand-alone collection; LoadLookupsAsync here always yields
        ' True.
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Me.RaisePropertyChanged(NameOf(AuditionApplicantTimeSlotViewModelCollection.VmList))
        Me.RaisePropertyChanged(NameOf(AuditionApplicantTimeSlotViewModelCollection.VmFilteredList))
        Return _response
    End Function

#End Region

#Region " Get List Functions "

    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim _response As ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel)
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            _response = Await _proxy.GetAuditionApplicantTimeSlotModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
        End Using

        ' Offset 0 replaces the list and later pages append: Offset 0, Take 50 clears, then Offset
        ' 50, Take 50 adds the next fifty.
        Await Me.LoadListAsync(_response, Offset = 0)

        Return _response.ToServerReplyContext
    End Function

#End Region

#Region " Get List By Parent Functions "

    Public Async Function GetItemsByAuditionApplicantAsync(AuditionApplicant As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel)) ' .By Applicant 
        Dim _response As ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel)
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            _response = Await _proxy.GetAuditionApplicantTimeSlotModelListByAuditionApplicantAsync(AuditionApplicant)
        End Using
        ' ClearList defaults to False here, so by-parent loads add to existing items unless the
        ' caller asks for a clear. Duplicates are not filtered.
        Await Me.LoadListAsync(_response, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return _response
    End Function

    Public Async Function GetItemsByAuditionTimeSlotAsync(AuditionTimeSlot As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel)) ' .By Time Slot 
        Dim _response As ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel)
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            _response = Await _proxy.GetAuditionApplicantTimeSlotModelListByAuditionTimeSlotAsync(AuditionTimeSlot)
        End Using
        Await Me.LoadListAsync(_response, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return _response
    End Function

#Region " PLACEHOLDER: Load List "

    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply leaves VmList untouched and raises no change notifications.
        If ServerReply.Success = False Then Exit Function
        If ClearList Then Me.VmList.Clear()
        For Each _item In ServerReply.ModelList
            Await New AuditionApplicantTimeSlotViewModel(Me, True, _item).InitialiseDataloadAsync
        Next
        RaisePropertyChanged(NameOf(Me.VmList))
        RaisePropertyChanged(NameOf(Me.VmFilteredList))
    End Function

#End Region

#Region " PLACEHOLDER: Load Dependant List "

    Public Async Function LoadDependantListAsync(ItemList As List(Of AuditionApplicantTimeSlotModel)) As Task
        For Each _model In ItemList
            ' Matches on the time slot key. An existing item has its model replaced and a new one
            ' is created otherwise. Both paths then reload data and linked tables.
            Dim _vm = Me.VmList.Where(Function(x) x.AuditionApplicantTimeSlot = _model.AuditionApplicantTimeSlot).FirstOrDefault
            If _vm Is Nothing Then
                _vm = New AuditionApplicantTimeSlotViewModel(Me, True, _model)
            Else
                _vm.ItemModel = _model
            End If
            Await _vm.InitialiseDataloadAsync()
            Await _vm.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#End Region

#Region " Update Data Functions "

    ''' <summary>
    ''' ObjectStateAction narrows which changed items count as needing an update. The method returns
    ''' the last response it received, or the initial new context if no step ran.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim _response As New ServerReplyContext

        Using _Proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            Dim _itemList As New List(Of AuditionApplicantTimeSlotModel)
            Dim _delList As New List(Of Guid) ' of ID(s)

#Region " PLACEHOLDER: Before Update Functions - User Code & Properties  "

            ' The process hook runs on every item before the narrower hook on items needing
            ' update. The first failure aborts before anything is sent to the server.
            For Each _item In Me.VmList
                _response = Await _item.BeforeUpdateProcessUserCodeAsync
                If _response.Success = False Then Return _response
            Next
            For Each _item In Me.VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction))
                _response = Await _item.BeforeUpdateUserCodeAsync
                If _response.Success = False Then Return _response
            Next

#End Region

#Region " PLACEHOLDER: Execute Update Functions "

            ' Only the models of items needing an update are sent, all in one list call.
            Dim _updateList = Me.VmList.Where(Function(AuditionApplicantTimeSlotViewModel) AuditionApplicantTimeSlotViewModel.ItemModelBase?.IsUpdateRequired(ObjectStateAction)).Select(Function(AuditionApplicantTimeSlotViewModel) AuditionApplicantTimeSlotViewModel.ItemModel).ToList
            If _updateList.Count > 0 Then
                _response = Await _Proxy.UpdateAuditionApplicantTimeSlotModelListAsync(_updateList)
                If _response.Success = False Then Return _response

                ' Always true at this point, because a failed save has already returned.
                If _response.Success Then
                    For Each _item In Me.VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModified)
                        ' Makes one lookup call per saved item to refresh its lookup model. A
                        ' failed or empty lookup reply leaves the old lookup model in place
                        ' without failing the update.
                        Dim _lookupResponse = Await _Proxy.AuditionApplicantTimeSlotLookupItemAsync(_item.AuditionApplicantTimeSlot)
                        If _lookupResponse.Success AndAlso _item.LKAuditionApplicantTimeSlotViewModel IsNot Nothing AndAlso _lookupResponse.Model IsNot Nothing Then _item.LKAuditionApplicantTimeSlotViewModel.LKAuditionApplicantTimeSlotModel = _lookupResponse.Model
                    Next
                End If

#End Region

#Region " PLACEHOLDER: AuditionApplicantTimeSlots "

                ' .[DELETE]: Build list 
                For Each _item In Me.VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction))
                    ' Only items whose lookup wrapper has ModifyProperties set are pushed to sync.
                    ' Added or modified items send a new model carrying just the key and both
                    ' parent IDs, and deleted items send only their key.
                    If _item.LKAuditionApplicantTimeSlotViewModel IsNot Nothing AndAlso _item.LKAuditionApplicantTimeSlotViewModel.ModifyProperties Then
                        If _item.ItemModel.IsAddedOrModified Then
                            Dim _model As New AuditionApplicantTimeSlotModel
                            _model.AuditionApplicantTimeSlot = _item.AuditionApplicantTimeSlot
                            _model.AuditionTimeSlot = _item.AuditionTimeSlot
                            _model.AuditionApplicant = _item.AuditionApplicant
                            _itemList.Add(_model)
                        ElseIf _item.ItemModelBase.IsDeleted Then
                            _delList.Add(_item.AuditionApplicantTimeSlot)
                        End If
                    End If
                Next
                If _itemList.Count > 0 Then
                    _response = Await _Proxy.UpdateAuditionApplicantTimeSlotListToSyncAsync(True, _itemList)
                    If _response.Success = False Then Return _response
                End If
                If _delList.Count > 0 Then
                    _response = Await _Proxy.DeleteAuditionApplicantTimeSlotListToSyncAsync(True, _delList)
                    If _response.Success = False Then Return _response
                End If
#End Region


#Region " PLACEHOLDER: After Update Functions - User Code & Properties "

                ' After-update hooks and the root's UpdateProgress step run only when something
                ' was sent. UpdateProgress increases once per collection.
                For Each _item In Me.VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModifiedOrDeleted)
                    _response = Await _item.AfterUpdateUserCodeAsync
                    If _response.Success = False Then Return _response
                Next

                ' Increment the Root View Model Update Progress ..
                If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1
            End If

            ' This hook runs on every item even when nothing was saved. On failure that item's
            ' Modified flag is cleared before returning.
            For Each _item In Me.VmList
                _response = Await _item.AfterUpdateProcessUserCodeAsync
                If _response.Success = False Then
                    _item.Modified = False
                    Return _response
                End If
            Next

            ' Remove all the Deleted items from the list of View Models ..
            For Each _item In Me.VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction)).ToList
                _item.ItemModel.AcceptAllChanges()
                If _item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then Me.VmList.Remove(_item)
            Next

#End Region

        End Using

        Return _response
    End Function


#End Region

#Region " Load Lookups "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean) ' Boolean
        ' This collection has no lookups of its own, so it always reports them as loaded.
        Return Await Task.FromResult(True)
    End Function

#End Region

#Region " Get Lookup Functions "

    ''' <summary>
    ''' On failure only the lookup error is copied into the reply. On success the new item goes back
    ''' in ReplyObject and also becomes the current list item.
    ''' </summary>
    Public Overloads Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionApplicantTimeSlotViewModel))
        Dim _response As New ServerObjectReplyContext(Of AuditionApplicantTimeSlotViewModel)
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            Dim _lookupResponse = Await _proxy.AuditionApplicantTimeSlotLookupItemAsync(ID)
            If _lookupResponse.Success = False Then
                _response.SetError(_lookupResponse.ErrorContext)
                Return _response
            End If
            Dim _vm As New AuditionApplicantTimeSlotViewModel(Me, True, Nothing, New LKAuditionApplicantTimeSlotViewModel With {.LKAuditionApplicantTimeSlotModel = _lookupResponse.Model})
            Await _vm.InitialiseDataloadAsync()
            _response.ReplyObject = _vm
            Await Me.SetCurrentListItemAsync(_vm)
        End Using
        Return _response
    End Function

    ''' <summary>
    ''' An empty Predicate is passed straight to the proxy lookup. Unlike the keyed lookups, this
    ''' one never skips existing keys when ClearList is False.
    ''' </summary>
    Public Overloads Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            Dim _response = Await _proxy.AuditionApplicantTimeSlotLookupAsync(Predicate)
            If _response.Success = False Then Return _response.ToServerReplyContext
            For Each _item In _response.ModelList
                Await New AuditionApplicantTimeSlotViewModel(Me, True, Nothing, New LKAuditionApplicantTimeSlotViewModel With {.LKAuditionApplicantTimeSlotModel = _item}).InitialiseDataloadAsync()
            Next
        End Using
        ' Refreshes the collection view after loading; the keyed lookup loads do not do this.
        Me.RefreshCollectionList
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as the lookup by time slot, but keyed by applicant. With ClearList False, items
    ''' whose key is already listed are skipped.
    ''' </summary>
    Public Async Function GetLookupByAuditionApplicantAsync(AuditionApplicant As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using _proxy As New AuditionApplicantTimeSlotProxy(Me.UseMaster)
            Dim _response = Await _proxy.AuditionApplicantTimeSlotLookupByAuditionApplicantAsync(AuditionApplicant)
            If _response.Success = False Then Return _response.ToServerReplyContext
            For Each _item In _response.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(x) x.AuditionApplicantTimeSlot = _item.AuditionApplicantTimeSlot) = True Then Continue For
                End If
                Await New AuditionApplicantTimeSlotViewModel(Me, True, Nothing, New LKAuditionApplicantTimeSlotViewModel With {.LKAuditionApplicantTimeSlotModel = _item}).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

#End Region


End Class

#End Region
