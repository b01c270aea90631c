' Handles the resource group's commands for adding and removing resource types, and loads resource
' type details before edit mode. Adding creates a model on the group's ItemModel and wraps it in a
' new view model that becomes the current list item. It then refreshes the list, the visibility
' property and the toolbar. Removing first looks up resources by the current type and stops if the
' lookup fails or any resource uses that type. Preparing for edit mode fetches each missing item
' model and attaches it to the group's ResourceTypeModels.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports SkiaSharp
Imports System.Collections.Immutable
Imports System.Xml.Serialization

Partial Public Class ResourceGroupViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' Param is converted with CStr, so commands are matched by name, and any name not listed
        ' here goes to the base class.
        Select Case CStr(Param)
            Case "AddResourceType"
                'get the current resource group type
                Dim NewItem = ItemModel.AddResourceType()
                NewItem.ResourceTypeDsc = "New Item"
                Me.ResourceTypeViewModelCollection.Modified = True
                'add the new item
                Await Me.ResourceTypeViewModelCollection.SetCurrentListItemAsync(New ResourceTypeViewModel(Me.ResourceTypeViewModelCollection, True, NewItem, Nothing, False))
                'refresh
                ResourceTypeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToSelectedItem)
                Me.RaisePropertyChanged("ResourceTypeVisible")
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)
            Case "RemoveResourceType"
                'we first need to check that none of the resources has this resource type. If they do we cannot remove it.
                Dim ResourceProxy As New ResourceProxy
                ' The lookup uses the current list view model's ResourceType, so a current item
                ' must be selected before this command runs.
                Dim FoundResources = Await ResourceProxy.GetResourceModelListByResourceTypeAsync(ResourceTypeViewModelCollection.CurrentListViewModel.ResourceType)
                If Not FoundResources.Success Then
                    DisplayErrorMessage("Get Resources", FoundResources.ErrorContext, True, Nothing)
                    ' After the error is shown, the reply is still built with True.
                    Return New CommandReplyContext(True)
                End If
                If FoundResources.ModelList.Count > 0 Then
                    DisplayMessage("Remove Resource Type", "At least one Resource has this Resource Type assigned - please remove the type from the Resource before removing the item from this Resource Group")
                    Return New CommandReplyContext(True)
                End If
                'delete it
                If ResourceTypeViewModelCollection.CurrentListViewModel.ObjectState = DataEnums.ObjectStateEnum.Added Then
                    Me.ResourceTypeViewModelCollection.VmList.Remove(Me.ResourceTypeViewModelCollection.CurrentListViewModel)
                Else
                    Me.ResourceTypeViewModelCollection.CurrentListViewModel.ItemModel.MarkAllAsDeleted()
                End If
                Me.ResourceTypeViewModelCollection.Modified = True
                ' The current record is moved to the end of the list rather than left on the
                ' removed item.
                Me.ResourceTypeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToEndOfList)
                'refresh
                Me.RaisePropertyChanged("ResourceTypeVisible")
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function

    Public Overrides Async Function BeforeSwitchToEditModeAsync() As Task(Of ServerReplyContext)

        'load the resource type if not loaded
        Dim ReplyCtx As New ServerReplyContext
        'load the resource type viewmodels as well if it has not already happened
        If ResourceTypeViewModelCollection Is Nothing Then Return ReplyCtx
        For Each ResourceTypeListItemModel In ResourceTypeViewModelCollection.VmList
            ' Only list items without a loaded ItemModel are fetched.
            If ResourceTypeListItemModel.ItemModel Is Nothing Then
                ReplyCtx = Await ResourceTypeListItemModel.GetItemAsync(0)
                If Not ReplyCtx.Success Then
                    DisplayErrorMessage("Get Resource Type", ReplyCtx.ErrorContext, True, Nothing)
                    ' The first failure stops the loop; items already loaded stay attached, and
                    ' the failing reply is returned.
                    Exit For
                End If
                'assign it to the proper view model collection
                ItemModel.ResourceTypeModels.Add(ResourceTypeListItemModel.ItemModel)
            End If
        Next

        ' If no item needed loading, this is still the reply created at the start.
        Return ReplyCtx

    End Function

End Class
