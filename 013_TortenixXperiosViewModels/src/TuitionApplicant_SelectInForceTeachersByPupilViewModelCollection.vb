' Loads and holds view models for one pupil's in-force teachers in an academic year. A caller runs
' GetItemsAsync, which fetches model rows through the tuition applicant proxy, rebuilds the list
' from the reply in LoadListAsync, then returns that same reply. Each row becomes one item view
' model owned by this collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Extensions
Imports Tortenix.Core.Managers

Imports Tortenix.Core.UI
Imports Tortenix.Core.UI.ObservableModels

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.BaseViewModels

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class TuitionApplicant_SelectInForceTeachersByPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectInForceTeachersByPupilViewModel)

#Region "New/Dispose"

    Public Sub New()


    End Sub

    ''' <summary>
    ''' Used where the collection sits only in a container, so both parent references stay Nothing
    ''' and it is not marked as a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        'No parent updateable viewmodel for these types of viewmodels.
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        IsDependancyViewModel = False

        ' Parent viewmodel of this viewmodelcollection.
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Initialise viewmodel.
        InitialiseViewModel()

    End Sub


    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' With no separate parent given, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        ' Parent viewmodel of this viewmodelcollection.
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Initialise viewmodel.
        InitialiseViewModel()


    End Sub

#End Region


#Region "Methods"

    Public Function Add(TuitionApplicant_SelectInForceTeachersByPupilModel As TuitionApplicant_SelectInForceTeachersByPupilModel) As TuitionApplicant_SelectInForceTeachersByPupilViewModel
        ' Wraps an existing model but does not run InitialiseDataloadAsync, unlike the items built
        ' in LoadListAsync.
        Return New TuitionApplicant_SelectInForceTeachersByPupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectInForceTeachersByPupilModel}
    End Function

    ''' <summary>
    ''' The reply comes back whether or not it succeeded, so callers must check Success themselves.
    ''' </summary>
    Public Shadows Async Function GetItemsAsync(PupilID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersByPupilModel))

        'Get data from database.
        Dim serverReply = Await New TuitionApplicantProxy(UseMaster, False).SelectInForceTeachersByPupilAsync(PupilID, AcademicYear)

        'Load list of model data.
        Await LoadListAsync(serverReply)

        ' Return list of model data.
        Return serverReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersByPupilModel)) As Task
        ' A failed reply leaves the current items in place; only a success clears and rebuilds
        ' them.
        If ServerReply.Success Then

            'Clear list.
            VmList.Clear()

            'Load list of objects from server reply.
            For Each ItemModel In ServerReply.ModelList

                'Add to list.
                Await New TuitionApplicant_SelectInForceTeachersByPupilViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync()

            Next

            'Raise list changed event.
            RaisePropertyChanged("vmList")

        End If

        ' Update record relationship to list.
        RefreshCollectionList(SetCurrentRecordEnum.MoveNone)


    End Function

#End Region


End Class
