' Loads VisionAssignment view models into this collection's VmList through a
' VisionAssignmentProxy, by moderator lookup, single item, paged list or teacher. Each method
' opens its own proxy with UseMaster, awaits one server call, and hands the reply's models either
' to LoadListAsync or to new VisionAssignmentViewModel instances parented to this collection.
' Whether earlier items are cleared first differs per method.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModelCollection : Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)
    Async Function GetLookupByVisionPeriodModeratorAsync(VisionPeriod As Guid, Moderator As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' ClearList defaults to True, so each call replaces the list unless False is passed to
        ' append.
        If ClearList Then VmList.Clear()
        Using DP As New VisionAssignmentProxy(UseMaster, False)
            Dim LookupReply = Await DP.VisionAssignmentLookupByVisionPeriodModeratorAsync(VisionPeriod, Moderator)
            ' On failure the reply is returned at once, so a list cleared above stays empty.
            If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext
            For Each LKModel As LKVisionAssignmentModel In LookupReply.ModelList
                ' Lookup models go in as the fourth constructor argument with the full model
                ' Nothing, the reverse of GetItemAsync.
                Dim ListItemViewModel As New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = LKModel}, False)
                Await ListItemViewModel.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
    Async Function GetItemAsync(ID As Guid, VisionAssignmentDependantsFlag As VisionAssignmentDependantEnum) As Task(Of ServerReplyContext)
        Using DP As New VisionAssignmentProxy(UseMaster, False)
        Dim ItemReply = Await DP.GetVisionAssignmentModelAsync(ID, VisionAssignmentDependantsFlag)
        ' VmList is cleared only when a model actually came back, so a failed fetch keeps the
        ' earlier items.
        If ItemReply.Success AndAlso ItemReply.Model IsNot Nothing Then
            VmList.Clear()
            Dim ListItemViewModel As New VisionAssignmentViewModel(Me, True, ItemReply.Model, Nothing, False)
            Await ListItemViewModel.InitialiseDataloadAsync
            ' Bit 1 of the flag requests child items; a flag of 3 gives 3 And 1 = 1, so items load
            ' into the child collection.
            If (VisionAssignmentDependantsFlag And 1) <> 0 Then Await ListItemViewModel.VisionAssignmentItemViewModelCollection.LoadDependantListAsync(ItemReply.Model.VisionAssignmentItemModels)
            ' Lookups load only when this collection is not a dependency of another view model.
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
            RaisePropertyChanged(NameOf(VmList)) : RaisePropertyChanged(NameOf(VmFilteredList))
        End If
        Return ItemReply
        End Using
    End Function
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using DP As New VisionAssignmentProxy(UseMaster, False)
            Dim SerialReply = Await DP.GetVisionAssignmentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 is the clear flag: offset 0 replaces the list, while a later page such as
            ' offset 50 appends.
            Await LoadListAsync(SerialReply, Offset = 0)
            Return SerialReply.ToServerReplyContext
        End Using
    End Function
    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Using DP As New VisionAssignmentProxy(UseMaster, False)
        Dim VisionAssignmentModelListReply = Await DP.GetVisionAssignmentModelListByTeacherIDAsync(TeacherID, IncludeVisionAssignmentDependantsMask)
        ' ClearList defaults to False, so teacher results are added after any existing items.
        Await LoadListAsync(VisionAssignmentModelListReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return VisionAssignmentModelListReply
        End Using
    End Function
End Class
