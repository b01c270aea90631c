' Fetches group members filtered by a transferred-from ID through a data proxy and turns each
' returned model into a view model owned by this collection. The public fetch passes the server
' reply to the private list loader, then loads lookups unless this collection is a dependency of
' another view model. A separate sync path matches a given model list against existing view models
' by GroupMemberID and updates the matches in place.
Imports Tortenix.Xperios.ClientConfiguration
Imports Tortenix.Xperios.Configuration
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection

#Region " Instance properties and declarations "

#End Region
#Region " Instance events "

#End Region
#Region " Instance methods and functions "

  Public Async Function GetItemsByTransferedFromAsync(ByVal TransferedFrom As Guid?,
                                                      Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of GroupMemberModel))

    Dim oProxyCollection As New GroupMemberProxy(UseMaster, False)
    Dim oReply As Core.ServerModelListReplyContext(Of GroupMemberModel)
    oReply = Await oProxyCollection.GetGroupMemberModelListByTransferedFromAsync(TransferedFrom)
    ' LoadListAsync clears by default, but ClearList defaults to False here, so results are
    ' appended to existing items unless the caller asks otherwise.
    Await LoadListAsync(oReply, ClearList)

    ' Dependency collections skip lookup loading, so LookupsLoaded is only reassigned on this
    ' path.
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return oReply

  End Function

#End Region

#Region " INTERFACE IViewModelCollection "

  Private Overloads Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of GroupMemberModel),
                                                 Optional ByVal ClearList As Boolean = True) As Task

    ' A failed reply leaves the list untouched and raises no change notifications.
    If ServerReply.Success Then

      If ClearList Then
        Me.VmList.Clear()
      End If

      For Each oItem As GroupMemberModel In ServerReply.ModelList
        Dim oVMItem As New GroupMemberViewModel(Me, True, oItem, Nothing, False)
        Await oVMItem.InitialiseDataloadAsync
      Next

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
  End Function

#Region " Sync the collection with the WebApi data "

  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of GroupMemberModel)) As Task

    For Each oItem In ItemList
      ' check if an viewmodel item already exists for the passed model. If yes, then update it. If not, create a new onw

      Dim oVmItem As GroupMemberViewModel
      ' Matching is by GroupMemberID; if several view models share an ID, only the first one is
      ' updated.
      oVmItem = (From l In Me.VmList Where CType(l, GroupMemberViewModel).GroupMemberID = oItem.GroupMemberID).FirstOrDefault

      If oVmItem Is Nothing Then
        oVmItem = New GroupMemberViewModel(Me, True, oItem, Nothing, False)
      Else
        oVmItem.ItemModel = oItem
      End If

      Await oVmItem.InitialiseDataloadAsync

      Await oVmItem.GetLinkedTablesAsync
    Next

  End Function

#End Region

#End Region

#Region " Static Methods "

#End Region
End Class
