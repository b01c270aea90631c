' Loads hire lookup records from the hire proxy into this collection: either the hires referenced
' by one resource's assignments, or every hire still needing assignment for a service category.
' The per-resource loader adds only missing hires, while the category loader replaces the whole
' list and then resets the grid.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
  Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
  Implements IPupilActivityViewModelCollection,
             IActivityClientViewModel,
             IExcelViewModel


  Async Function LoadHiresLookupByResourceAsync(ResourceID As Guid) As Task(Of ServerReplyContext)
    Using lDPXClient = New HireProxy
      ' Each matching assignment must carry a HireID, because .Value is read without a check.
      For Each lResourceAssignmentViewModel In ResourceAssignmentViewModelCollection.VmFilteredList.Where(Function(p) p.ResourceID = ResourceID)
        ' Hires already in the list are skipped, so repeated calls for one resource fetch only new
        ' hires.
        If Me.VmList.Any(Function(p) p.LKViewModel.ID = lResourceAssignmentViewModel.HireID) = False Then
          Dim lLKHireServerModelReplyContext = Await lDPXClient.HireLookupItemAsync(lResourceAssignmentViewModel.HireID.Value)
          If lLKHireServerModelReplyContext.Success Then
            Dim lHireViewModel = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = lLKHireServerModelReplyContext.Model})
          Else
            ' The first failed lookup ends the loop, and its reply is returned as is.
            Return lLKHireServerModelReplyContext
          End If
        End If
      Next
    End Using
    Return New ServerReplyContext
  End Function

  Async Function HireLookupRequiredAssignmentAsync(ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum) As Task(Of ServerReplyContext)
    Dim lClientProxy = New HireProxy
    Dim lLKHireServerModelListReplyContext As ServerLKModelListReplyContext(Of LKHireModel) = Await lClientProxy.HireLookupRequiredAssignmentAsync(ServiceTypeCategory)
    ' The list is cleared before the reply is checked, so a failed call still leaves an empty grid
    ' after the refresh.
    Me.VmList = New NotifyingList(Of IPupilActivityViewModel)
    If lLKHireServerModelListReplyContext.Success Then
      For Each lLKHireModel In lLKHireServerModelListReplyContext.ModelList
        Dim lHireViewModel = New HireViewModel(Me, True, Nothing) With {.LKViewModel = New LKHireViewModel With {.LKHireModel = lLKHireModel}}
      Next
    End If
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    Me.ShowLoadingProgress = False
    Me.ShowActivityGrid = True
    Return lLKHireServerModelListReplyContext
  End Function

End Class
