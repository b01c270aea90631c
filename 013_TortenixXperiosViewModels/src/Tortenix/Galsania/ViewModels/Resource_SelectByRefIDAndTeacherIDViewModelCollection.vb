' Loads the resources matching a teacher ID and a reference ID into a list of item view models for
' binding. GetItemsAsync asks ResourceProxy.SelectByRefIDAndTeacherIDAsync for the models.
' LoadListAsync then replaces VmList with one attached item per model and selects the first
' record. The constructors link the parent view models before menu and toolbar setup.
Imports Tortenix.Xperios.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels
  Public Class Resource_SelectByRefIDAndTeacherIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Resource_SelectByRefIDAndTeacherIDViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Top-level variant: it sets no updateable or plain parent and marks the collection as not a
    ''' dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
      Me.ParentUpdateableViewModel = Nothing
      Me.ParentViewModel = Nothing
      MyBase.IsDependancyViewModel = False
      Me.ParentContainerViewModel = ParentContainerViewModel
      InitialiseViewModel()
      DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
      MyBase.New()
      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      ' A missing ParentViewModel defaults to the updateable parent.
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
    ''' The item attaches itself to VmList in its constructor, so the returned item is already in
    ''' the list.
    ''' </summary>
    Public Function Add(Resource_SelectByRefIDAndTeacherIDModel As Resource_SelectByRefIDAndTeacherIDModel) As Resource_SelectByRefIDAndTeacherIDViewModel
      Return New Resource_SelectByRefIDAndTeacherIDViewModel(Me, True) With {.ItemModel = Resource_SelectByRefIDAndTeacherIDModel}
    End Function
    ''' <summary>
    ''' Both arguments go straight to the proxy, and the reply is returned whether or not it
    ''' succeeded.
    ''' </summary>
    Public Async Function GetItemsAsync(TeacherID As Guid, ID As String) As Task(Of ServerModelListReplyContext(Of Resource_SelectByRefIDAndTeacherIDModel))
      Dim xResource_SelectByRefIDAndTeacherIDClient = New DataProxy.ResourceProxy(UseMaster, False)

      Dim ServerReply = Await xResource_SelectByRefIDAndTeacherIDClient.SelectByRefIDAndTeacherIDAsync(TeacherID, ID)

      Await LoadListAsync(ServerReply)

      Return ServerReply

    End Function
    ''' <summary>
    ''' A failed reply leaves VmList unchanged; a successful one clears it and adds items in server
    ''' order, each one initialised before the next is built.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Resource_SelectByRefIDAndTeacherIDModel)) As Task
      If ServerReply.Success Then
        VmList.Clear()

        For Each xResource_SelectByRefIDAndTeacherIDModel In ServerReply.ModelList
          Await (New Resource_SelectByRefIDAndTeacherIDViewModel(Me, True) With {.ItemModel = xResource_SelectByRefIDAndTeacherIDModel}).InitialiseDataloadAsync
        Next

        ' Make sure property is set
        Me.RaisePropertyChanged("vmList")

      End If

      ' Runs on failure too, so the current record is reset to the first entry even when the list
      ' is not reloaded.
      Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

  End Class
End Namespace
