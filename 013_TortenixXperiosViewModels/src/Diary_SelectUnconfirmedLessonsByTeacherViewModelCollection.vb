' Holds the item view models for one teacher's unconfirmed lessons, loaded through the diary
' proxy. GetItemsAsync fetches from the server, and LoadListAsync rebuilds VmList only when the
' reply succeeds. Items enter VmList through their attaching constructor rather than by an
' explicit add here.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class Diary_SelectUnconfirmedLessonsByTeacherViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectUnconfirmedLessonsByTeacherViewModel)

  ''' <summary>
  ''' Used by the design-mode sample item; it wires no parents and runs no initialisation.
  ''' </summary>
  Public Sub New()

  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' Without an explicit parent view model, the updateable parent also serves as the parent view
    ' model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel 'If we have not been passed a Parent View Model then use the update Model. This normally happens!
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Overloads Function Add(Diary_SelectUnconfirmedLessonsByTeacherModel As Diary_SelectUnconfirmedLessonsByTeacherModel) As Diary_SelectUnconfirmedLessonsByTeacherViewModel
    ' The attaching constructor adds the item to VmList before the With block assigns the model.
    Return New Diary_SelectUnconfirmedLessonsByTeacherViewModel(Me, True) With {.ItemModel = Diary_SelectUnconfirmedLessonsByTeacherModel}
  End Function

  Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectUnconfirmedLessonsByTeacherModel))
    Dim theProxy As New DiaryProxy(UseMaster, False)
    Dim theReply = Await theProxy.SelectUnconfirmedLessonsByTeacherAsync(TeacherID)
    ' The reply is returned after loading so callers can inspect Success and whatever else the
    ' server sent.
    Await LoadListAsync(theReply)
    Return theReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectUnconfirmedLessonsByTeacherModel)) As Task
    ' A failed reply leaves the existing items in place, but the list refresh below still runs.
    If ServerReply.Success Then
      VmList.Clear()

      For Each aModel In ServerReply.ModelList
        ' Items are initialised one at a time in server order, each awaited before the next is
        ' created.
        Dim vm = New Diary_SelectUnconfirmedLessonsByTeacherViewModel(Me, True) With {.ItemModel = aModel}
        Await vm.InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("vmList")
    End If
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ShowReset)
  End Function


End Class
