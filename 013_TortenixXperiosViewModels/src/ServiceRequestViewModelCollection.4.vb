' Fills the service request collection from the server through a ServiceRequestProxy in three
' ways: lookup lists filtered by resource group or by service type, one item by ID, and a paged
' list. Each path opens the proxy with the collection's UseMaster setting and turns a failed reply
' into a ServerReplyContext. Lookup and item paths build each ServiceRequestViewModel with this
' collection as its first argument, then await its InitialiseDataloadAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModelCollection

#Region "Get Lists for Lookup"

  Public Async Function GetLookupByResourceGroupAsync(ResourceGroup As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so a failed reply leaves it empty.
    If ClearList Then Me.VmList.Clear()

    Using mProxy As New ServiceRequestProxy(Me.UseMaster, False)
      Dim mReply As ServerLKModelListReplyContext(Of LKServiceRequestModel) = Await mProxy.ServiceRequestLookupByResourceGroupAsync(ResourceGroup)
      If Not mReply.Success Then Return mReply.ToServerReplyContext

      For Each mModel As LKServiceRequestModel In mReply.ModelList
        ' Items whose ID is already in the list are skipped only when appending; after a clear, no
        ' duplicate check is made.
        If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ID = mModel.ID) Then Continue For

        Dim mVm As New ServiceRequestViewModel(Me, True, Nothing, New LKServiceRequestViewModel With {.LKServiceRequestModel = mModel}, False)

        Await mVm.InitialiseDataloadAsync
      Next
    End Using

    Return New ServerReplyContext
  End Function

  Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()

    Using mProxy As New ServiceRequestProxy(Me.UseMaster, False)
      Dim mReply As ServerLKModelListReplyContext(Of LKServiceRequestModel) = Await mProxy.ServiceRequestLookupByServiceTypeAsync(ServiceType)
      If Not mReply.Success Then Return mReply.ToServerReplyContext

      For Each mModel As LKServiceRequestModel In mReply.ModelList
        If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ID = mModel.ID) Then Continue For

        Dim mVm As New ServiceRequestViewModel(Me, True, Nothing, New LKServiceRequestViewModel With {.LKServiceRequestModel = mModel}, False)

        Await mVm.InitialiseDataloadAsync
      Next
    End Using

    Return New ServerReplyContext
  End Function

#End Region

#Region "Get Item"
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim mServerReply As ServerModelReplyContext(Of ServiceRequestModel)

    mServerReply = Await New ServiceRequestProxy(Me.UseMaster, False).GetServiceRequestModelAsync(ID)

    ' The list is cleared only after a successful reply that carries a model, so a failed or empty
    ' reply keeps the current items.
    If mServerReply.Success AndAlso mServerReply.Model IsNot Nothing Then
      Me.VmList.Clear()
      Await New ServiceRequestViewModel(Me, True, mServerReply.Model, Nothing, False).InitialiseDataloadAsync

      ' Lookups are loaded only for a collection that is not a dependency view model.
      If Not Me.IsDependancyViewModel Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync
      End If

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If

    Return mServerReply
  End Function
#End Region

#Region "Load List"
  Public Shadows Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Dim mServerReply As ServerModelListReplyContext(Of ServiceRequestModel)

    Using mProxy As New ServiceRequestProxy(Me.UseMaster, False)
      mServerReply = Await mProxy.GetServiceRequestModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      ' The second argument is True only for the first page: Offset 0 gives True, and Offset 50
      ' gives False.
      Await Me.LoadListAsync(mServerReply, Offset = 0)
      Return mServerReply.ToServerReplyContext
    End Using
  End Function
#End Region

End Class
