' Holds view models for the attendee records of one consultation event and teacher. GetItemsAsync
' fetches the models through ConsultationEventProxy and passes the reply to LoadListAsync, which
' rebuilds the list on success and then refreshes it to the first record; the same reply is then
' returned to the caller. The constructors set the parent references and container before
' InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ConsultationEvent_SelectAttendeesByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEvent_SelectAttendeesByTeacherViewModel)


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Container-only form: both parent references are cleared and the collection is marked as not
    ''' a dependency view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel


        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(
      ByVal ParentUpdateableViewModel As IUpdateableViewModel,
      ByVal ParentContainerViewModel As IContainerViewModel,
      Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


#Region " Parent Overiddes "

#End Region



#Region " Load Methods "

    Public Overloads Function Add(ByVal ConsultationEvent_SelectAttendeesByTeacherModel As ConsultationEvent_SelectAttendeesByTeacherModel) As ConsultationEvent_SelectAttendeesByTeacherViewModel
        ' Wraps one model in a new view model built with this collection and True, and returns it.
        Return New ConsultationEvent_SelectAttendeesByTeacherViewModel(Me, True) With {.ItemModel = ConsultationEvent_SelectAttendeesByTeacherModel}
    End Function

    ''' <summary>
    ''' The reply is returned even when it failed, so callers can check Success themselves.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ConsultationEvent As Guid, ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEvent_SelectAttendeesByTeacherModel))
        Dim serverReply = Await New ConsultationEventProxy(Me.UseMaster).SelectAttendeesByTeacherAsync(ConsultationEvent, TeacherID)
        Await LoadListAsync(serverReply)
        Return serverReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ConsultationEvent_SelectAttendeesByTeacherModel)) As Task
        ' On failure the existing items are kept, since the clear and rebuild are skipped.
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each item In ServerReply.ModelList
                Dim vm = New ConsultationEvent_SelectAttendeesByTeacherViewModel(Me, True) With {.ItemModel = item}
                ' Each view model finishes its own data load before the next item is built.
                Await vm.InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("vmList")
        End If
        ' Runs on failure too, so the current record is reset to the first either way.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
