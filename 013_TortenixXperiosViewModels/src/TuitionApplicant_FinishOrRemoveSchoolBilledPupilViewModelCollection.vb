' Holds the school-billed pupil item view models for a tuition applicant and fills them from a
' server call that takes a finish date and a remove flag. GetItemsAsync passes the applicant, date
' and flag to TuitionApplicantProxy, then hands the reply to LoadListAsync. On success,
' LoadListAsync replaces VmList with one view model per returned model, awaiting each item's data
' initialisation. The list is refreshed with the selected record whether or not the reply
' succeeded. The constructors record the parent links before InitialiseViewModel and
' DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.ViewModels


Public Class TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel)

#Region " Public Sub New "

    ''' <summary>
    ''' Leaves the instance uninitialised: no parents are set, InitialiseViewModel is not called and
    ''' no toolbar is defined.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Standalone list under a container only, with no updateable parent and not marked as a
    ''' dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        Call DefineMenuToolBar()

    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' Falls back to the updateable parent when no separate parent view model is given.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        Call DefineMenuToolBar()

    End Sub

#End Region

#Region " Public Functions "

    Public Function Add(TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel As TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel) As TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel

        ' Creates the item attached to this collection and assigns the model through the
        ' initialiser after construction.
        Return New TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel}

    End Function

    Public Async Function GetItemsAsync(TuitionApplicant As Guid, FinishDate As Date, Remove As Boolean) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel))

        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel)

        Dim TuitionApplicantProxy As New TuitionApplicantProxy(Me.UseMaster, False)

        ' FinishDate and Remove go to the server unchanged; this class does no checking of them.
        ServerReply = Await TuitionApplicantProxy.FinishOrRemoveSchoolBilledPupilAsync(TuitionApplicant, FinishDate, Remove)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

#End Region

#Region " Private Functions "

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel)) As Task

        ' On failure, VmList keeps its current items.
        If ServerReply.Success Then

            'Clear the current list of items
            VmList.Clear()

            'Create a new view model for each model in the response
            For Each TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel As TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel In ServerReply.ModelList

                'Create new ViewModel
                Dim TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel = New TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel}
                ' Each item's load is awaited before the next item is created.
                Await TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel.InitialiseDataloadAsync()

            Next

            ' The loop adds nothing to VmList directly; items are created with Attach True, and
            ' this notification lets bindings pick up the rebuilt list.
            Call RaisePropertyChanged("vmList")

        End If

        ' Runs on both success and failure, reselecting the selected record.
        Call RefreshCollectionList(SetCurrentRecordEnum.Selected)

    End Function

#End Region


End Class
