' Holds pupil-summary view models for one tuition applicant, built on a list base class. The
' constructors record the parent view models and container before initialising and defining the
' toolbar. GetItemsAsync fetches summary models through the applicant proxy, and LoadListAsync
' then rebuilds the list by creating and loading one view model per returned model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TuitionApplicant_SelectPupilSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectPupilSummaryViewModel)
    Public Sub New()
        MyBase.new()
    End Sub
    ''' <summary>
    ''' Standalone constructor. It clears both parent links and the dependency flag, so only the
    ''' container is known.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent view model is supplied, the updateable parent also serves as the
        ' parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


    Public Function Add(ByVal TuitionApplicant_SelectPupilSummaryModel As TuitionApplicant_SelectPupilSummaryModel) As TuitionApplicant_SelectPupilSummaryViewModel
        Return New TuitionApplicant_SelectPupilSummaryViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectPupilSummaryModel}
    End Function

    ''' <summary>
    ''' Retrieves a List of Tuition Applicant  Pupil
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilSummaryModel))
        ' UseMaster is passed through to the proxy, and the second argument is always False here.
        ' The reply is returned to the caller even when it failed.
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectPupilSummaryModel) = Await New TuitionApplicantProxy(Me.UseMaster, False).SelectPupilSummaryAsync(TuitionApplicant)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function


    ''' <summary>
    ''' Loads in the ViewModels from the passed List
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectPupilSummaryModel)) As Task
        ' On a failed reply the existing list is left unchanged, but the refresh below still runs.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Each item's data load is awaited before the next starts, so items load one at a
                ' time in reply order.
                Await New TuitionApplicant_SelectPupilSummaryViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync

            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs on both success and failure, setting the current record to the first entry.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)
    End Function

End Class
