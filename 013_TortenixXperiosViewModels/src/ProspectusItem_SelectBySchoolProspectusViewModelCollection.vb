' Wraps the prospectus items that the server returns for one school prospectus purchase and
' language in a list of item view models. GetItemsAsync fetches the reply through the item proxy
' and hands it to LoadListAsync, which rebuilds the list and resets the current record. The reply
' then goes back to the caller. The constructors set the parent links before the base
' initialisation and toolbar set-up, which run in that order.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class ProspectusItem_SelectBySchoolProspectusViewModelCollection
        Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ProspectusItem_SelectBySchoolProspectusViewModel)


#Region " Constructors "


        Public Sub New()
                MyBase.New()
            End Sub

        ''' <summary>
        ''' For a view model that has only a container: both parent links are cleared and it is not
        ''' marked as a dependency before initialising.
        ''' </summary>
        Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
            MyBase.New()
            MyBase.ParentUpdateableViewModel = Nothing
            MyBase.ParentViewModel = Nothing
            MyBase.IsDependancyViewModel = False
            MyBase.ParentContainerViewModel = ParentContainerViewModel
            MyBase.InitialiseViewModel()
            MyBase.DefineMenuToolBar()
        End Sub

        Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, _
                            ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, _
                            Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
            MyBase.New()
            MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
            ' With no separate ParentViewModel given, the updateable parent fills both roles.
            If ParentViewModel Is Nothing Then
                MyBase.ParentViewModel = ParentUpdateableViewModel
            Else
                MyBase.ParentViewModel = ParentViewModel
            End If
            MyBase.ParentContainerViewModel = ParentContainerViewModel
            MyBase.InitialiseViewModel()
            MyBase.DefineMenuToolBar()
        End Sub


#End Region

        Public Overloads Function Add(ByVal ProspectusItem_SelectBySchoolProspectusModel As ProspectusItem_SelectBySchoolProspectusModel) As ProspectusItem_SelectBySchoolProspectusViewModel
            ' The new item view model is built with this collection as its first argument and its
            ' model already set.
            Return New ProspectusItem_SelectBySchoolProspectusViewModel(Me, True) With {.ItemModel = ProspectusItem_SelectBySchoolProspectusModel}
        End Function

#Region " Load List Methods "

        Public Overloads Async Function GetItemsAsync(ByVal ProspectusSchoolPurchase As Guid, ByVal LanguageCode As String) As Task(Of Core.ServerModelListReplyContext(Of ProspectusItem_SelectBySchoolProspectusModel))
            Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ProspectusItem_SelectBySchoolProspectusModel)
            ServerReply = Await New ProspectusItemProxy(Me.UseMaster, False).SelectBySchoolProspectusAsync(ProspectusSchoolPurchase, LanguageCode)
            Await LoadListAsync(ServerReply)
            ' The reply goes back even when it failed, so callers can check Success themselves.
            Return ServerReply
        End Function

        Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ProspectusItem_SelectBySchoolProspectusModel)) As Task
            ' On a failed reply the current items are kept and nothing is cleared.
            If ServerReply.Success Then
                'Clear the list ready to accept new data
                VmList.Clear()
                For Each OrderModel As ProspectusItem_SelectBySchoolProspectusModel In ServerReply.ModelList
                    Dim OrderViewModel As New ProspectusItem_SelectBySchoolProspectusViewModel(Me, True) With {.ItemModel = OrderModel}
                    ' Each item's data load is awaited before the next is built, so items load one
                    ' at a time in server order.
                    Await OrderViewModel.InitialiseDataloadAsync()
                Next
                RaisePropertyChanged("vmList")
            End If
            ' This runs on success and on failure, so the current record moves to the first entry
            ' either way.
            RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)
        End Function

#End Region


    End Class
