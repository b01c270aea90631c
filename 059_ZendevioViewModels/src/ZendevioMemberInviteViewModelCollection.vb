''' <summary>
''' BaseViewModel class for Zendevio.Models.ZendevioMemberInviteModel objects
''' </summary>
Public Class ZendevioMemberInviteViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ZendevioMemberInviteViewModel)

#Region " Constructors "

  ''' <summary>
  ''' No parent is set here, so IncrementUpdateStages and the progress update in UpdateListAsync do
  ''' nothing. InitialiseViewModel and DefineMenuToolBar are not called.
  ''' </summary>
  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()

    'Set the mandatory parent view model
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    'Set the overriding parent view model if provided
    If ParentViewModel Is Nothing Then
      ' With no overriding parent given, both parent references point to the same view model.
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    'InitialiseViewModel
    InitialiseViewModel()

    'DefineMenuToolBar
    DefineMenuToolBar()
  End Sub

#End Region 'Constructors and Initialisation

#Region " Methods "

  Public Sub IncrementUpdateStages()
    If Me.ParentUpdateableViewModel IsNot Nothing Then
      ' Any number of changed items adds exactly one stage. For example, three modified invites
      ' still add 1.
      If Me.VmList.Where(Function(x As ZendevioMemberInviteViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        'If there are any modified VMList then increment the Parent view models UpdateStages
        Me.ParentUpdateableViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds a new collection holding one sample item on each read.
  ''' </summary>
  Public Shared ReadOnly Property ZendevioMemberInviteViewModelCollection_DesignMode As ZendevioMemberInviteViewModelCollection
    Get
      Dim oCollection As New ZendevioMemberInviteViewModelCollection()
      oCollection.VmList.Add(ZendevioMemberInviteViewModel.ZendevioMemberInviteViewModel_DesignMode)
      Return oCollection
    End Get
  End Property

#End Region 'Methods

#Region " Data Access "

  ''' <summary>
  ''' Update the record list for the current record
  ''' </summary>
  ''' <remarks></remarks>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum = Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.Update) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Dim oServerReply As New Tortenix.Xperios.Core.ServerReplyContext()

    ' The proxy is disposed only after every awaited step inside this block has finished.
    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)

      'Update list
      Dim oZendevioMemberInviteList As List(Of Zendevio.Models.ZendevioMemberInviteModel) = Me.VmList.Where(Function(x As ZendevioMemberInviteViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ZendevioMemberInviteViewModel As ZendevioMemberInviteViewModel) ZendevioMemberInviteViewModel.ItemModel).ToList
      If oZendevioMemberInviteList.Count > 0 Then
        Dim UpdateZendevioMemberInviteListAsync As Task(Of Tortenix.Xperios.Core.ServerReplyContext) = oZendevioMemberInviteProxy.UpdateZendevioMemberInviteListAsync(oZendevioMemberInviteList)

        oServerReply = Await UpdateZendevioMemberInviteListAsync
      End If

      ' When no item needs saving, oServerReply stays the freshly constructed reply, so whether
      ' the follow-up steps run depends on that reply's default Success value.
      If oServerReply.Success Then

        Dim oList As List(Of ZendevioMemberInviteViewModel) = Me.VmList.Where(Function(x As ZendevioMemberInviteViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted).ToList

        ' Stops at the first failing item. Later items skip AfterUpdateUserCodeAsync, and the
        ' failing reply is the one carried forward.
        For Each ZendevioMemberInviteViewModel As ZendevioMemberInviteViewModel In oList
          oServerReply = Await ZendevioMemberInviteViewModel.AfterUpdateUserCodeAsync

          If oServerReply.Success = False Then Exit For
        Next

        'Increment the update progress on the parent update view model if there is one
        If Me.ParentUpdateableViewModel IsNot Nothing Then
          ' Adds one per call, not one per item, and only after a successful save. This matches
          ' IncrementUpdateStages, which adds at most one stage per call.
          Me.ParentUpdateableViewModel.UpdateProgress += 1
        End If

      End If

      If oServerReply.Success Then

        ' This covers every item in VmList, not only the changed ones.
        For Each ZendevioMemberInviteViewModel As ZendevioMemberInviteViewModel In Me.VmList
          oServerReply = Await ZendevioMemberInviteViewModel.AfterUpdateProcessUserCodeAsync

          If oServerReply.Success = False Then
            ' Only the item whose step failed is touched here; items already processed keep their
            ' Modified value.
            ZendevioMemberInviteViewModel.Modified = False
            Exit For
          End If
        Next

      End If

      'Tidy up any deleted records
      Try
        ' The ToList snapshot is needed because matching items are removed from VmList inside the
        ' loop, and enumerating the live list while removing would throw. This tidy-up runs
        ' whether or not the save or the follow-up steps succeeded.
        For Each ZendevioMemberInviteViewModel As ZendevioMemberInviteViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
          ZendevioMemberInviteViewModel.ItemModel.AcceptAllChanges()

          ' ObjectState is read after AcceptAllChanges, so whether a deleted item is removed
          ' depends on the state that call leaves behind.
          If ZendevioMemberInviteViewModel.ItemModel.ObjectState = Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Deleted Then
            Me.VmList.Remove(ZendevioMemberInviteViewModel)
          End If
        Next
      Catch ex As Exception
        'Catch error cause by .where function
        '- object reference not set to an instance of an object.
      End Try
    End Using

    ' This may be the reply from the save, from AfterUpdateUserCodeAsync or from
    ' AfterUpdateProcessUserCodeAsync, whichever ran last.
    Return oServerReply
  End Function

  ''' <summary>
  ''' Load the lookup lists for ZendevioMemberInvite data
  ''' </summary>
  ''' <returns>True if successful</returns>
  ''' <remarks></remarks>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' There are no lookups for this data, so the result is always True.
    Return Await Task.FromResult(True)
  End Function

  ''' <summary>
  ''' Load the Current ZendevioMemberInviteViewModel record with the provided recordID
  ''' </summary>
  ''' <param name="ID">The ID of the ZendevioMemberInviteViewModel record to retreive from the database</param>
  ''' <returns>ServerModelReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)</returns>
  ''' <remarks></remarks>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Dim oZendevioMemberInviteReply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)

    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)

      'Fetch the data
      oZendevioMemberInviteReply = Await oZendevioMemberInviteProxy.GetZendevioMemberInviteAsync(ID)

      ' On failure, or when no model comes back, the current list is kept and no refresh is
      ' raised, unlike LoadListAsync.
      If oZendevioMemberInviteReply.Success AndAlso oZendevioMemberInviteReply.Model IsNot Nothing Then

        'Clear out the current list
        Me.VmList.Clear()

        Await New ZendevioMemberInviteViewModel(Me, True, oZendevioMemberInviteReply.Model, Nothing, True).InitialiseDataloadAsync()

        'Load any lookup lists
        If Me.IsDependancyViewModel = False Then
          ' Only a collection that is not a dependency loads its own lookups.
          Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' SetToNewItem is applied after the list has been rebuilt.
        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SetToNewItem)

        Me.RaisePropertyChanged(NameOf(Me.vmList))
        Me.RaisePropertyChanged(NameOf(Me.vmFilteredList))

      End If

    End Using

    'Return the Server Reply
    Return oZendevioMemberInviteReply

  End Function

  ''' <summary>
  ''' Load the collection with a list of ZendevioMemberInvite data
  ''' </summary>
  ''' <param name="Offset">The index of the first row of data to load</param>
  ''' <param name="Take">The maximum number of rows to load</param>
  ''' <returns>Tortenix.ServerReplyContext</returns>
  ''' <remarks></remarks>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Dim oReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)

    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)
      oReply = Await oZendevioMemberInviteProxy.GetZendevioMemberInviteListAsync(False, Offset, Take)

      'Load the list of items
      Await LoadListAsync(oReply, Offset = 0)

      Return oReply.ToServerReplyContext
    End Using

  End Function

#End Region 'Data Access

#Region " Custom Data Access "

  ''' <summary>
  ''' Return a list of ZendevioMemberInvites for the specified ZendevioGroup
  ''' </summary>
  Public Async Function GetItemsByZendevioGroupAsync(ZendevioGroup As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel))

    Dim oZendevioMemberInviteReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)

    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)

      ' Fetch the data
      oZendevioMemberInviteReply = Await oZendevioMemberInviteProxy.GetZendevioMemberInviteByZendevioGroupAsync(ZendevioGroup)

      'Load the list of items
      Await LoadListAsync(oZendevioMemberInviteReply, True)

      'Load any lookup lists
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If
    End Using

    'Return the Server Reply
    Return oZendevioMemberInviteReply

  End Function

  ''' <summary>
  ''' Return a list of ZendevioMemberInvites for the current ZendevioMember
  ''' </summary>
  Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel))

    Dim oZendevioMemberInviteReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)

    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)

      ' Fetch the data
      oZendevioMemberInviteReply = Await oZendevioMemberInviteProxy.GetZendevioMemberInviteByZendevioIDAsync(ZendevioID)

      'Load the list of items
      Await LoadListAsync(oZendevioMemberInviteReply, True)

      'Load any lookup lists
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If
    End Using

    'Return the Server Reply
    Return oZendevioMemberInviteReply

  End Function

  ''' <summary>
  ''' Return a list of ZendevioMemberInvites for the current ZendevioMember
  ''' </summary>
  Public Async Function GetItemsByInvitedByZendevioIDAsync(InvitedByZendevioID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel))

    Dim oZendevioMemberInviteReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)

    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)

      ' Fetch the data
      oZendevioMemberInviteReply = Await oZendevioMemberInviteProxy.GetZendevioMemberInviteByInvitedByZendevioIDAsync(InvitedByZendevioID)

      'Load the list of items
      Await LoadListAsync(oZendevioMemberInviteReply, True)

      'Load any lookup lists
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If
    End Using

    'Return the Server Reply
    Return oZendevioMemberInviteReply

  End Function


  ''' <summary>
  ''' Return a list of ZendevioMemberInvites for the current ZendevioMember
  ''' </summary>
  Public Async Function GetItemsByZendevioIDInviteStatusAsync(ZendevioID As Guid, InviteStatus As String) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel))

    Dim oZendevioMemberInviteReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel)

    Using oZendevioMemberInviteProxy As New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster)

      ' Fetch the data
      oZendevioMemberInviteReply = Await oZendevioMemberInviteProxy.GetZendevioMemberInviteByZendevioIDInviteStatusAsync(ZendevioID, InviteStatus)

      'Load the list of items
      Await LoadListAsync(oZendevioMemberInviteReply, True)

      'Load any lookup lists
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If
    End Using

    'Return the Server Reply
    Return oZendevioMemberInviteReply

  End Function

#End Region

#Region " VM List Custom Data Access "

  ''' <summary>
  ''' Load the collection from the list in the server reply
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel), Optional ClearList As Boolean = True) As Task

    ' On a failed reply the list is left as it was, but the refresh at the end still runs.
    If ServerReply.Success Then

      'Clear out the current list
      If ClearList Then
        Me.VmList.Clear()
      End If

      ' Items are initialised one at a time, in the order the server returned them.
      For Each oZendevioMemberInviteModel As Zendevio.Models.ZendevioMemberInviteModel In ServerReply.ModelList
        Await New ZendevioMemberInviteViewModel(Me, True, oZendevioMemberInviteModel, Nothing, True).InitialiseDataloadAsync()
      Next

      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")

    End If

    Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SetToNewItem)

  End Function

  ''' <summary>
  ''' Load or refresh the collection from a list of dependant items
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of Zendevio.Models.ZendevioMemberInviteModel)) As Task

    ' Items already in VmList but absent from ItemList are kept, so this method never shrinks the
    ' list.
    For Each oZendevioMemberInviteModel As Zendevio.Models.ZendevioMemberInviteModel In ItemList

      ' Items are matched on ZendevioMemberInvite. If ItemList holds the same key twice, the
      ' second entry replaces the model on the view model already found for the first.
      Dim oZendevioMemberInviteViewModel As ZendevioMemberInviteViewModel = Me.VmList.Where(Function(x As ZendevioMemberInviteViewModel) x.ZendevioMemberInvite = oZendevioMemberInviteModel.ZendevioMemberInvite).FirstOrDefault

      If oZendevioMemberInviteViewModel Is Nothing Then
        oZendevioMemberInviteViewModel = New ZendevioMemberInviteViewModel(Me, True, oZendevioMemberInviteModel, Nothing, True)
      Else
        oZendevioMemberInviteViewModel.ItemModel = oZendevioMemberInviteModel
      End If

      Await oZendevioMemberInviteViewModel.InitialiseDataloadAsync()

      Await oZendevioMemberInviteViewModel.GetLinkedTablesAsync()
    Next

    Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SetToNewItem)

  End Function

#End Region 'VM List Custom Data Access

End Class
