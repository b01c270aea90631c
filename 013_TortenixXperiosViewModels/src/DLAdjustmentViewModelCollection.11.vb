' Fetches DLAdjustmentModel records for one DiscountCodeID through DLAdjustmentProxy, loads them
' into this collection, then loads lookups unless it is a dependency view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class DLAdjustmentViewModelCollection
    Public Async Function GetItemsByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim DLAdjustmentListReplyContext As ServerModelListReplyContext(Of DLAdjustmentModel) = Await New DLAdjustmentProxy(UseMaster, False).GetDLAdjustmentModelListByDiscountCodeIDAsync(DiscountCodeID)
        Await LoadListAsync(DLAdjustmentListReplyContext, ClearList)
        ' For dependency view models the lookup load is skipped, so LookupsLoaded keeps its prior
        ' value.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync
        End If
        ' Returns the same reply context that was given to LoadListAsync.
        Return DLAdjustmentListReplyContext
    End Function

End Class
