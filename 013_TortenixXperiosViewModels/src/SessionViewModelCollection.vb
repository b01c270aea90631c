' Loads, saves and labels a list of session view models through a SessionProxy. Loading creates
' each SessionViewModel with this collection as its first argument and awaits
' InitialiseDataloadAsync on it, with no explicit add to VmList in this class. Saving in
' UpdateListAsync runs in a fixed order: the before hooks, one batch update, lookup refresh, sync
' calls, the after hooks, then accepting changes and dropping deleted items. The root view model's
' UpdateStages and UpdateProgress counters are shared with other collections, so each collection
' adds at most one to each per pass.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class SessionViewModelCollection
  Inherits ListBaseViewModelCollection(Of SessionViewModel)
  ''' <summary>
  ''' All four pieces of state are set before InitialiseViewModel runs, so initialisation already
  ''' sees the root, the parent and the dependency flag.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)

    MyBase.New()

    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    InitialiseViewModel()

  End Sub

#Region "Properties"

  ''' <summary>
  ''' Each label first asks UserGetLabelDsc for a user-defined caption and falls back to the
  ''' language string when it returns False, with the English text as the default.
  ''' </summary>
  Public ReadOnly Property EndDateTime_ColLabel() As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("EndDateTime", sLabel) Then
        ' use default
        sLabel = XperiosLanguage.GetLanguageString("EndDateTime", "End Date Time")
      End If
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property MenuItemKey_ColLabel() As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("MenuItemKey", sLabel) Then
        ' use default
        sLabel = XperiosLanguage.GetLanguageString("MenuItemKey", "Menu Item Key")
      End If
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property SessionID_ColLabel() As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("SessionID", sLabel) Then
        ' use default
        sLabel = XperiosLanguage.GetLanguageString("SessionID", "Session ID")
      End If
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property StartDateTime_ColLabel() As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("StartDateTime", sLabel) Then
        ' use default
        sLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      End If
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property UserID_ColLabel() As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("UserID", sLabel) Then
        ' use default
        sLabel = XperiosLanguage.GetLanguageString("UserID", "User ID")
      End If
      Return sLabel
    End Get
  End Property


#End Region

#Region "Progress Update Routines"

  ''' <summary>
  ''' Adds one stage for the whole collection, not one per item: with three items of which two are
  ''' modified, UpdateStages rises by exactly 1, and with none pending it is left unchanged.
  ''' </summary>
  Sub IncrementUpdateStages()
    If Me.RootViewModel IsNot Nothing Then
      ' this is the root model
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
        Me.RootViewModel.UpdateStages = Me.RootViewModel.UpdateStages + 1
      End If
    End If
  End Sub

#End Region

#Region "Load"

  ''' <summary>
  ''' Builds a lookup-only item whose full model is Nothing and whose data comes from an
  ''' LKSessionViewModel wrapper, then makes it the current list item.
  ''' </summary>
  Public Overloads Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of SessionViewModel))

    Dim serverReply As New ServerObjectReplyContext(Of SessionViewModel)
    Using dataProxy As New SessionProxy(Me.UseMaster, False)

      Dim lookupReply As ServerLKModelReplyContext(Of LKSessionModel) = Await dataProxy.SessionLookupItemAsync(ID)
      ' On failure the reply carries the proxy's error and no ReplyObject, and the current item is
      ' left unchanged.
      If Not lookupReply.Success Then
        serverReply.SetError(lookupReply.ErrorContext, "")
        Return serverReply  ' EXIT POINT
      End If

      Dim itemToAdd As New SessionViewModel(Me, True, Nothing, New LKSessionViewModel With {.LKSessionModel = lookupReply.Model})
      Await itemToAdd.InitialiseDataloadAsync()

      serverReply.ReplyObject = itemToAdd
      Await Me.SetCurrentListItemAsync(itemToAdd)

    End Using

    Return serverReply

  End Function

  ''' <summary>
  ''' Passing ClearList as False appends the lookup results to the items already held instead of
  ''' replacing them.
  ''' </summary>
  Public Overloads Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      Me.VmList.Clear()
    End If

    Using dataProxy As New SessionProxy(Me.UseMaster, False)

      Dim lookupListReply As ServerLKModelListReplyContext(Of LKSessionModel) = Await dataProxy.SessionLookupAsync(Predicate)
      If Not lookupListReply.Success Then
        Return lookupListReply.ToServerReplyContext()
      End If

      For Each model As LKSessionModel In lookupListReply.ModelList
        Dim itemToAdd As New SessionViewModel(Me, True, Nothing, New LKSessionViewModel With {.LKSessionModel = model})
        Await itemToAdd.InitialiseDataloadAsync()
      Next

    End Using

    ' Rebuilds the list view after the loop while keeping the current record; a new empty reply is
    ' returned rather than the proxy reply.
    Me.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Clears the list only when the server returned a model, so a failed or empty read keeps the
  ''' existing items.
  ''' </summary>
  Public Overloads Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim serverReply As ServerModelReplyContext(Of SessionModel)
    serverReply = Await New SessionProxy(Me.UseMaster, False).GetSessionModelAsync(ID)

    If serverReply.Success AndAlso serverReply.Model IsNot Nothing Then
      Me.VmList.Clear()
      Await New SessionViewModel(Me, True, serverReply.Model).InitialiseDataloadAsync()
      ' Lookups are loaded only for a standalone collection, since a dependant one gets them
      ' through its parent.
      If Not Me.IsDependancyViewModel Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If

      ' raise property change on the collection
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If

    Return serverReply

  End Function

  ''' <summary>
  ''' Paged load: the first page (Offset 0) replaces the list and later pages append, so Offset 0,
  ''' Take 50 clears it and Offset 50, Take 50 adds the next fifty.
  ''' </summary>
  Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Dim serverReply As ServerModelListReplyContext(Of SessionModel)
    Using dataProxy As New SessionProxy(Me.UseMaster, False)
      serverReply = Await dataProxy.GetSessionModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await Me.LoadListAsync(serverReply, Offset = 0)
      Return serverReply.ToServerReplyContext()
    End Using

  End Function

  ''' <summary>
  ''' On a failed reply nothing is cleared and no change notifications are raised.
  ''' </summary>
  Private Shadows Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of SessionModel), Optional ByVal ClearList As Boolean = True) As Task

    If ServerReply.Success Then

      If ClearList Then
        Me.VmList.Clear()
      End If

      For Each model As SessionModel In ServerReply.ModelList
        ' add to collection
        Dim itemToAdd As New SessionViewModel(Me, True, model)
        ' load the items for this collection
        Await itemToAdd.InitialiseDataloadAsync()

      Next

      ' raise property change on the collection
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function

  ''' <summary>
  ''' Matches incoming models to existing items by SessionID: a match gets the new model swapped in,
  ''' otherwise a new item is created, and both are then initialised and asked to load their linked
  ''' tables.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of SessionModel)) As Task

    For Each item In ItemList

      Dim itemToAdd = Me.VmList.Where(Function(x) x.SessionID = item.SessionID).FirstOrDefault()
      If itemToAdd Is Nothing Then
        ' not found create a new one
        itemToAdd = New SessionViewModel(Me, True, item)
      Else
        itemToAdd.ItemModel = item
      End If
      Await itemToAdd.InitialiseDataloadAsync()

      ' get all dependant collections
      Await itemToAdd.GetLinkedTablesAsync()

    Next

  End Function

#End Region

#Region "Update"

  ''' <summary>
  ''' Any failing step returns its reply at once, so the later steps, including AcceptAllChanges, do
  ''' not run and pending changes stay pending.
  ''' </summary>
  Public Overloads Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim serverReply As New ServerReplyContext
    Dim dataProxy As New SessionProxy(Me.UseMaster, False)
    Dim dataModelsActive As New List(Of SessionModel)
    Dim dataModelsDeleted As New List(Of Guid)

    ' ** run the before updating code in this class
    For Each vm As SessionViewModel In Me.VmList
      ' The process hook runs for every item, whether or not it needs saving, before any user hook
      ' or server call.
      serverReply = Await vm.BeforeUpdateProcessUserCodeAsync
      If Not serverReply.Success Then
        Return serverReply ' EXIT POINT
      End If
    Next
    For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      serverReply = Await vm.BeforeUpdateUserCodeAsync
      If Not serverReply.Success Then
        Return serverReply ' EXIT POINT
      End If
    Next

    ' Only items whose state needs saving under ObjectStateAction are sent, and all of them go in
    ' one batch call.
    Dim dataModelsPassive = (From vm In Me.VmList
                             Where vm.ItemModelBase IsNot Nothing AndAlso vm.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                             Select vm.ItemModel).ToList()
    If dataModelsPassive.Count > 0 Then
      serverReply = Await dataProxy.UpdateSessionModelListAsync(dataModelsPassive)
      If Not serverReply.Success Then
        Return serverReply
      End If

      ' Update the LKSessionModel for dataModelsPassive
      If serverReply.Success Then
        ' Reloads each added or modified item's lookup model from the server so that its displayed
        ' lookup data matches what was just saved; a failed lookup leaves the old one in place.
        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
          Dim lookupReply = Await dataProxy.SessionLookupItemAsync(vm.SessionID)
          If lookupReply.Success AndAlso
             vm.LKSessionViewModel IsNot Nothing AndAlso
             lookupReply.Model IsNot Nothing Then
            ' save current model
            vm.LKSessionViewModel.LKSessionModel = lookupReply.Model
          End If
        Next
      Else
        Return serverReply ' EXIT POINT
      End If

      ' do all sync operations for update children
      For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' Only items whose lookup view model allows ModifyProperties take part in the sync; added
        ' or modified ones are copied field by field into a new SessionModel, and deleted ones
        ' contribute only their SessionID.
        If vm.LKSessionViewModel IsNot Nothing AndAlso vm.LKSessionViewModel.ModifyProperties Then
          If vm.ItemModel.IsAddedOrModified() Then
            Dim addDataModel As New SessionModel
            addDataModel.SessionID = vm.SessionID
            addDataModel.UserID = vm.UserID
            addDataModel.MenuItemKey = vm.MenuItemKey
            addDataModel.StartDateTime = vm.StartDateTime
            addDataModel.EndDateTime = vm.EndDateTime
            dataModelsActive.Add(addDataModel)
          Else
            If vm.ItemModelBase.IsDeleted Then
              dataModelsDeleted.Add(vm.SessionID)
            End If
          End If
        End If
      Next
      ' The upsert sync runs before the delete sync, and each is skipped when its list is empty.
      If dataModelsActive.Count > 0 Then
        serverReply = Await dataProxy.UpdateSessionListToSyncAsync(True, dataModelsActive)
        If Not serverReply.Success Then
          Return serverReply ' EXIT POINT
        End If
      End If
      If dataModelsDeleted.Count > 0 Then
        serverReply = Await dataProxy.DeleteSessionListToSyncAsync(True, dataModelsDeleted)
        If Not serverReply.Success Then
          Return serverReply ' EXIT POINT
        End If
      End If

      ' ** run the after updating code in this class
      For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
        serverReply = Await vm.AfterUpdateUserCodeAsync
        If Not serverReply.Success Then
          Return serverReply ' EXIT POINT
        End If
      Next

      ' Progress moves by one per collection, and only when the batch update ran.
      If Me.RootViewModel IsNot Nothing Then
        Me.RootViewModel.UpdateProgress = Me.RootViewModel.UpdateProgress + 1
      End If

    End If

    ' ** run the after updating code in this class only
    For Each vm In Me.VmList
      serverReply = Await vm.AfterUpdateProcessUserCodeAsync
      If Not serverReply.Success Then
        ' The failing item has Modified set to False before the error reply is returned.
        vm.Modified = False
        Return serverReply ' EXIT POINT
      End If
    Next
    ' ToList takes a snapshot so that removing deleted items from VmList does not disturb the loop
    ' that enumerates them.
    For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()

      ' Accepting changes resets the item's tracked state, and an item still in the Deleted state
      ' after that is removed from the list.
      vm.ItemModel.AcceptAllChanges()
      If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(vm)
      End If

    Next

    Return serverReply
  End Function

#End Region

#Region "Lookups"

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


    ' This collection has no lookups to load, so it reports success straight away.
    Return Await Task(Of Boolean).FromResult(True)

  End Function

#End Region


End Class
