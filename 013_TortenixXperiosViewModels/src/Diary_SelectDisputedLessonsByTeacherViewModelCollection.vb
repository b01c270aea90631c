' Loads the disputed-lesson records for one contact through the diary proxy and wraps each record
' in an item view model owned by this collection. GetItemsAsync fetches the server reply, passes
' it to LoadListAsync, and then returns that same reply so callers can check whether it succeeded.
' Both parameterised constructors set the parent links first, then call InitialiseViewModel and
' then DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Diary_SelectDisputedLessonsByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectDisputedLessonsByTeacherViewModel)
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Used at top level, where there is no updateable or parent view model, the collection is
    ''' marked as not dependent, and only the container is linked.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(
        ParentUpdateableViewModel As IUpdateableViewModel,
        ParentContainerViewModel As IContainerViewModel,
        Optional ParentViewModel As IUpdateableViewModel = Nothing
    )
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is supplied, the updateable parent also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds an item view model from a model with the same (Me, True) constructor arguments that
    ''' LoadListAsync uses.
    ''' </summary>
    Public Function Add(Diary_SelectDisputedLessonsByTeacherModel As Diary_SelectDisputedLessonsByTeacherModel) As Diary_SelectDisputedLessonsByTeacherViewModel
        Return New Diary_SelectDisputedLessonsByTeacherViewModel(Me, True) With {
            .ItemModel = Diary_SelectDisputedLessonsByTeacherModel
        }
    End Function

    Public Async Function GetItemsAsync(
        ContactID As Guid
    ) As Task(Of ServerModelListReplyContext(Of Diary_SelectDisputedLessonsByTeacherModel))
        Dim ServerReply = Await (New DataProxy.DiaryProxy(UseMaster, False)).SelectDisputedLessonsByTeacherAsync(ContactID)

        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(
        ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectDisputedLessonsByTeacherModel)
    ) As Task
        ' On a failed reply the current items are kept, because the list is not cleared and no
        ' change notice is raised, but the jump still refreshes the collection to the first
        ' record.
        If ServerReply.Success = False Then GoTo EndLoad
        VmList.Clear()

        For Each Record In ServerReply.ModelList
            Dim NewVm As New Diary_SelectDisputedLessonsByTeacherViewModel(Me, True) With {
                .ItemModel = Record
            }
            ' Each item's data load is awaited before the next record is built, so the items load
            ' one at a time and in reply order.
            Await NewVm.InitialiseDataloadAsync()
        Next Record

        RaisePropertyChanged("vmList")
EndLoad:
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
End Class
