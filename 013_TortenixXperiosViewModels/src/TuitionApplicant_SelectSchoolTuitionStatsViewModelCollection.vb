' Loads school tuition statistics from the server for one venue, academic year and date range, and
' turns them into a list of item view models. GetItemsAsync calls the proxy, then LoadListAsync
' rebuilds the list from the reply and refreshes the collection. The constructors set the parent
' links before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class TuitionApplicant_SelectSchoolTuitionStatsViewModelCollection : Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectSchoolTuitionStatsViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ' This constructor clears the parent links and marks the collection as not a dependency,
        ' so only the container parent is kept.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Function Add(TuitionApplicant_SelectSchoolTuitionStatsModel As TuitionApplicant_SelectSchoolTuitionStatsModel) As TuitionApplicant_SelectSchoolTuitionStatsViewModel
        ' The item is created with this collection as its parent, but InitialiseDataloadAsync is
        ' not called here as it is in LoadListAsync.
        Return New TuitionApplicant_SelectSchoolTuitionStatsViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectSchoolTuitionStatsModel}
    End Function

    Public Async Function GetItemsAsync(VenueID As Guid, AcademicYear As Guid, FromDt As Date, ToDate As Date) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolTuitionStatsModel))
        Dim ServerReply = Await New TuitionApplicantProxy(UseMaster, False).SelectSchoolTuitionStatsAsync(VenueID, AcademicYear, FromDt, ToDate)
        Await LoadListAsync(ServerReply)
        ' The reply goes back to the caller whether or not it succeeded.
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolTuitionStatsModel)) As Task
        If ServerReply.Success = True Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                Await New TuitionApplicant_SelectSchoolTuitionStatsViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This also runs on a failed reply, so the old list is kept and refreshed with the first
        ' record current.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function


End Class
