Imports System.IO.Directory
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models


Partial Public Class Contact_SelectByFirstLastNameViewModelCollection
  Inherits ListBaseViewModelCollection(Of Contact_SelectByFirstLastNameViewModel)

#Region "Constructors"

  ''' <summary>
  ''' Parameterless constructor.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Basic constructor. This is used when there is no parent to
  ''' this object
  ''' </summary>
  ''' <param name="ParentContainerViewModel">A reference to a UI container object onto which this view model can project it's UI</param>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    ' With no parent, both parent references stay empty and this is not a dependency view model.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' This is the constructor used when a parent view model is linked to this
  ''' viewmodel. It specifies which IUpdateable view model is the parent & where
  ''' the UI is projected on the associated container view model
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">An IUpdateabe object that is the parent of this view model</param>
  ''' <param name="ParentContainerViewModel">A reference to a UI container object onto which this view model can project it's UI</param>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is given, the updateable parent also serves as the parent view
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
#End Region

#Region "Methods"
  Public Function Add(Contact_SelectByFirstLastNameModel As Contact_SelectByFirstLastNameModel) _
  As Contact_SelectByFirstLastNameViewModel
    Dim VM = New Contact_SelectByFirstLastNameViewModel(Me, True) With {.ItemModel = Contact_SelectByFirstLastNameModel}
    Return VM
  End Function

  ''' <summary>
  ''' Gets a list from SelectByFirstLastName procedure.
  ''' </summary>
  Public Async Function GetItemsAsync(FirstName As String,
                                            LastName As String,
                                            IncludeArchived As Boolean) _
  As Task(Of ServerModelListReplyContext(Of Contact_SelectByFirstLastNameModel))

    Dim ServerReply As ServerModelListReplyContext(Of Contact_SelectByFirstLastNameModel)
    ServerReply = Await New DataProxy.ContactProxy(UseMaster, False).SelectByFirstLastNameAsync(FirstName,
                                                                                                      LastName,
                                                                                                      IncludeArchived)
    ' The list is loaded before the reply is returned, so callers can read both the reply and
    ' the refreshed list.
    Await LoadListAsync(ServerReply)

    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext _
  (Of Contact_SelectByFirstLastNameModel)) As Task
    ' The list is only cleared when the call succeeded, so a failed search leaves the previous
    ' entries on screen.
    If ServerReply.Success Then VmList.Clear()
    For Each item In ServerReply.ModelList
      ' Each entry's data load is awaited before the next one starts, so entries load one at a
      ' time in the order of the reply.
      Await New Contact_SelectByFirstLastNameViewModel(Me, True) With {.ItemModel = item}.InitialiseDataloadAsync
    Next

    ' Notify that the list changed before refreshing it, then mark every row as selected.
    MyBase.RaisePropertyChanged("vmList")
    RefreshCollectionList(SetCurrentRecordEnum.AllSelected)
  End Function

#End Region

End Class
