' Loads request connection view models into this collection, either from a server call for one
' teacher or from a model list the caller supplies. GetItemsByTeacherIDAsync fetches the reply,
' passes it to LoadListAsync to build a view model per model, then loads lookups only when the
' collection is not a dependency. LoadDependantListAsync reuses any view model with a matching ID
' before initialising it and fetching its linked tables.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

#Region "Data Loading Routines"
    ''' <summary>
    ''' ClearList defaults to False here, so existing entries are kept unless the caller passes
    ''' True, even though LoadListAsync's own default is True.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        Dim oServerReply As ServerModelListReplyContext(Of RequestConnectionModel) =
                Await New RequestConnectionProxy(Me.UseMaster, False).GetRequestConnectionModelListByTeacherIDAsync(TeacherID)
        Await Me.LoadListAsync(oServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' The reply is returned even when it failed, so the caller can check Success; on failure
        ' the list is left untouched but lookups still load.
        Return oServerReply

    End Function

    ''' <summary>
    ''' This procedure takes the Server Reply, checks for success, then iterates through the
    ''' list of Models, and creates a new ViewModel for each Model.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of RequestConnectionModel),
                                         Optional ByVal ClearList As Boolean = True) As Task
        If ServerReply.Success = False Then Exit Function

        If ClearList = True Then Me.VmList.Clear()

        For Each oModel As RequestConnectionModel In ServerReply.ModelList
            Await New RequestConnectionViewModel(Me, True, oModel, Nothing, False).InitialiseDataloadAsync()
        Next

        ' Both notifications are raised once after the loop rather than once per model.
        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")
    End Function

#Region "Dependant Models"
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of RequestConnectionModel)) As Task
        Dim oVm As RequestConnectionViewModel = Nothing

        For Each oItem As RequestConnectionModel In ItemList
            ' Reuses the view model whose ID matches, swapping in the new model rather than
            ' creating a duplicate.
            oVm = Me.VmList.Where(Function(vm) vm.ID = oItem.RequestConnectionID).FirstOrDefault
            If oVm Is Nothing Then
                oVm = New RequestConnectionViewModel(Me, True, oItem, Nothing, False)
            Else
                oVm.ItemModel = oItem
            End If

            ' Initialisation and the linked-table fetch are awaited in turn for each item, in list
            ' order.
            Await oVm.InitialiseDataloadAsync
            Await oVm.GetLinkedTablesAsync
        Next

    End Function
#End Region

#End Region

End Class
