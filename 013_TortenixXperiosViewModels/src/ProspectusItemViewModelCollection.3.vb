' Loads prospectus items for a VAT code from the server and turns each returned model into a child
' view model that is given this collection as its parent. GetItemsByVATCodeAsync fetches the list,
' passes the reply to LoadListAsync, and then loads lookups unless this collection is a
' dependency. LoadDependantListAsync works from models already in hand, reusing any child whose
' model compares equal.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

#Region " View Model child data loaders"

#Region " ProspectusItems "

    ''' <summary>
    ''' Gets the list of Prospectus items linked to the given VAT Code 
    ''' </summary>
    ''' <param name="VATCode"></param>
    ''' <param name="IncludeProspectusItemDependantsMask"></param>
    ''' <returns></returns>
    Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal IncludeProspectusItemDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim ServerReply As ServerModelListReplyContext(Of ProspectusItemModel)

        ' UseMaster is passed straight to the proxy, and the mask chooses which dependants the
        ' server includes.
        ServerReply = Await New DataProxy.ProspectusItemProxy(UseMaster, False).GetProspectusItemModelListByVATCodeAsync(VATCode, IncludeProspectusItemDependantsMask)
        ' Convert the list of ProspectusItemModels to ProspectusItemViewModels.
        Await LoadListAsync(ServerReply, ClearList)
        ' Dependency collections skip lookups, so only a top-level collection sets LookupsLoaded.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()


        Return ServerReply
    End Function

#End Region


#End Region

#Region " Child Loading routines "

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ProspectusItemModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply changes nothing: existing items stay and no change notification is
        ' raised.
        If ServerReply.Success = True Then
            If ClearList = True Then
                VmList.Clear()
            End If

            For Each ItemModel In ServerReply.ModelList
                ' Each child's data load is awaited before the next starts, so children are
                ' initialised in reply order.
                Await CType(New ProspectusItemViewModel(Me, True, ItemModel, Nothing, False), ListItemBaseViewModel).InitialiseDataloadAsync
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ProspectusItemModel)) As Task
    Dim ChildViewModel As ProspectusItemViewModel

    For Each ItemModel In ItemList
        ' Matching uses the model's Equals, so an equal model updates the existing child instead
        ' of creating a new one.
        ChildViewModel = VmList.Where(Function(cvm) cvm.ItemModel.Equals(CType(ItemModel, ProspectusItemModel))).FirstOrDefault

        If ChildViewModel Is Nothing Then
            ChildViewModel = New ProspectusItemViewModel(Me, True, CType(ItemModel, ProspectusItemModel), Nothing, False)
        Else
            ChildViewModel.ItemModel = CType(ItemModel, ProspectusItemModel)
        End If

        Await ChildViewModel.InitialiseDataloadAsync
        Await ChildViewModel.GetLinkedTablesAsync
    Next


End Function

#End Region

End Class
