' Fills this collection's diary view models from the diary proxy, by owner and start time, by ID,
' by page, or by academic year. Each method awaits the proxy, then builds each diary view model
' with this collection passed in and awaits its data-load initialisation. The ID and academic-year
' loads also load lookups unless the collection is a dependency.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection (Of DiaryViewModel)

    Public Async Function GetLookupByOwnerStartDateTimeAsync(ByVal Owner As Guid, ByVal StartDateTime As Date, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the proxy call, so a failed lookup still leaves the list empty.
        If ClearList Then VmList.Clear()

        Using proxy As New DiaryProxy(UseMaster)
            Dim result = Await proxy.DiaryLookupByOwnerStartDateTimeAsync(Owner, StartDateTime)
            If Not result.Success Then Return result.ToServerReplyContext

            For Each lst In result.ModelList
                ' No model is passed; each lookup model is wrapped in an LKDiaryViewModel instead.
                Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = lst}).InitialiseDataloadAsync
            Next
        End Using

        ' On success a fresh reply context is returned, not the proxy's result.
        Return New ServerReplyContext
    End Function
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim result = Await New DiaryProxy(UseMaster).GetDiaryModelAsync(ID)
        ' The list is cleared only when a model came back, so a failed or missing fetch keeps the
        ' current items.
        If result.Success AndAlso result.Model IsNot Nothing Then
            VmList.Clear()
            Await New DiaryViewModel(Me, True, result.Model).InitialiseDataloadAsync
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync
            End If

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If

        Return result
    End Function
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task (Of ServerReplyContext)
        Using proxy As New DiaryProxy(UseMaster)
            Dim result = Await proxy.GetDiaryModelListAsync(IncludeArchive, Offset, Take)
            ' Only the first page, with Offset 0, asks for the list to be cleared.
            Await LoadListAsync(result, (Offset = 0))

            Return result.ToServerReplyContext
        End Using
    End Function
    Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal ClearList As Boolean = False) As Task (Of ServerModelListReplyContext(Of DiaryModel))
        Dim result = Await New DiaryProxy(UseMaster).GetDiaryModelListByAcademicYearAsync(AcademicYear)

        ' ClearList defaults to False here, unlike the owner lookup.
        Await LoadListAsync(result, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync
        End If

        Return result
    End Function

End Class
