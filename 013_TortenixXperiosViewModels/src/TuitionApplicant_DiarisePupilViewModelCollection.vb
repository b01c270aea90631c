' Holds the list of diarise-pupil item view models for a tuition applicant and academic year, and
' fills it from the server. GetItemsAsync asks TuitionApplicantProxy for the models, then
' LoadListAsync rebuilds VmList from a successful reply. Each item's data is initialised in turn
' before the list is refreshed. Items join VmList through their own constructor when created with
' Attach set, which both Add and the load loop rely on. The constructors record the parent links
' before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.ViewModels


Public Class TuitionApplicant_DiarisePupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_DiarisePupilViewModel)

#Region " Public Sub New "

    ''' <summary>
    ''' Does no initialisation; the item view model's design-mode instance uses this constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' For a standalone list owned only by a container, with no updateable parent and not marked as
    ''' a dependency.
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

        ' Without an explicit parent view model, the updateable parent serves as it.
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

    Public Function Add(TuitionApplicant_DiarisePupilModel As TuitionApplicant_DiarisePupilModel) As TuitionApplicant_DiarisePupilViewModel

        Return New TuitionApplicant_DiarisePupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_DiarisePupilModel}

    End Function

    ''' <summary>
    ''' Returns the server reply, whether or not it succeeded, so the caller can inspect it after
    ''' the list has been loaded.
    ''' </summary>
    Public Async Function GetItemsAsync(TuitionApplicant As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_DiarisePupilModel))

        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_DiarisePupilModel)

        Dim TuitionApplicantProxy As New TuitionApplicantProxy(Me.UseMaster, False)

        ServerReply = Await TuitionApplicantProxy.DiarisePupilAsync(TuitionApplicant, AcademicYear)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

#End Region

#Region " Private Functions "

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_DiarisePupilModel)) As Task

        ' A failed reply leaves the existing items in place, yet the list is still refreshed
        ' below.
        If ServerReply.Success Then

            'Clear the current list of items
            VmList.Clear()

            'Create a new view model for each model in the response
            For Each TuitionApplicant_DiarisePupilModel As TuitionApplicant_DiarisePupilModel In ServerReply.ModelList

                'Create new ViewModel
                Dim TuitionApplicant_DiarisePupilViewModel = New TuitionApplicant_DiarisePupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_DiarisePupilModel}
                ' Awaited one item at a time, so items initialise in reply order and the method
                ' finishes only after the last one.
                Await TuitionApplicant_DiarisePupilViewModel.InitialiseDataloadAsync()

            Next

            ' Items were added to VmList by their constructors, since Attach is True.
            Call RaisePropertyChanged("vmList")

        End If

        Call RefreshCollectionList(SetCurrentRecordEnum.Selected)

    End Function

#End Region


End Class
