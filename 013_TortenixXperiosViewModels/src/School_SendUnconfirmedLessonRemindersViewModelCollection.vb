' Asks the server to send reminders for unconfirmed lessons and shows the models it returns as a
' list. A constructor sets the parent links, then calls InitialiseViewModel and DefineMenuToolBar.
' GetItemsAsync calls SendUnconfirmedLessonRemindersAsync on a SchoolProxy and passes the reply to
' LoadListAsync, which rebuilds VmList only when the reply succeeded.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class School_SendUnconfirmedLessonRemindersViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.School_SendUnconfirmedLessonRemindersViewModel)

  Public Sub New()
    ' Do Nothing
  End Sub

  ''' <summary>
  ''' Used when the list sits directly in a container: it has no updateable or plain parent and is
  ''' marked as not a dependency view model.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
          ParentContainerViewModel As IContainerViewModel,
          Optional ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate ParentViewModel is passed, the updateable parent serves as both parents.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Function Add(School_SendUnconfirmedLessonRemindersModel As Tortenix.Xperios.Models.School_SendUnconfirmedLessonRemindersModel) As Tortenix.Xperios.ViewModels.School_SendUnconfirmedLessonRemindersViewModel
    ' Wraps the model in a new item view model tied to this collection and returns it; VmList is
    ' not touched here.
    Dim model As New School_SendUnconfirmedLessonRemindersViewModel(Me, True) With {.ItemModel = School_SendUnconfirmedLessonRemindersModel}
    Return model
  End Function

  ''' <summary>
  ''' Each call makes the server send the reminders again; it does more than read data.
  ''' </summary>
  Public Async Function GetItemsAsync() As Task(Of Core.ServerModelListReplyContext(Of Xperios.Models.School_SendUnconfirmedLessonRemindersModel))
    '
    ' Instantiate the Data proxy
    Dim schoolSendUnconfirmedLessonRemindersProxy As New Tortenix.Xperios.DataProxy.SchoolProxy(Me.UseMaster, False)
    Dim serverReply As Core.ServerModelListReplyContext(Of Xperios.Models.School_SendUnconfirmedLessonRemindersModel)

    '
    ' Send the unconfirmed lesson reminders
    serverReply = Await schoolSendUnconfirmedLessonRemindersProxy.SendUnconfirmedLessonRemindersAsync()

    '
    ' Load the vmList
    Await LoadListAsync(serverReply)

    ' The reply is returned whether or not it succeeded, so callers can check Success themselves.
    Return serverReply

  End Function

  ' Private LIST functions
  Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Xperios.Models.School_SendUnconfirmedLessonRemindersModel)) As Task
    '
    ' Load the total list of items
    If ServerReply.Success = True Then

      '
      ' Clear the vmList
      VmList.Clear()

      '
      ' Iterate the collection
      For Each item In ServerReply.ModelList
        '
        ' Add to the vmList
        Await New School_SendUnconfirmedLessonRemindersViewModel(Me, True) With {.ItemModel = item}.InitialiseDataloadAsync
      Next

      '
      ' Raise the propertychanged event
      RaisePropertyChanged("vmList")

    End If

    ' Refresh the current collection list
    RefreshCollectionList(SetCurrentRecordEnum.ResetToLastVersionOfCurrentModel)

  End Function

End Class
