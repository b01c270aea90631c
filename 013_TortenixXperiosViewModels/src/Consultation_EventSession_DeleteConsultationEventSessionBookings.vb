' Calls ConsultationEventSessionProxy.DeleteConsultationEventSessionBookingsAsync for one event
' session Guid and turns the returned result models into item view models in the collection's
' VmList. GetItemsAsync passes the reply to LoadListAsync, which rebuilds VmList only on a
' successful reply and always calls RefreshCollectionList afterwards. GetItemsAsync then hands the
' reply back to the caller. The collection constructors differ only in how the parent view models
' are set, and none of them defines a menu toolbar. The item class, declared Partial, adds only a
' design-time factory that returns an item wrapping an empty model.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Extensions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModelCollection
  Inherits ListBaseViewModelCollection(Of
      ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel)
#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    Call InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' An omitted ParentViewModel defaults to ParentUpdateableViewModel, so both parents refer to the
  ''' same object.
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    Call InitialiseViewModel()
  End Sub

  Public Overloads Function Add(ConsultationEventSession_DeleteConsultationEventSessionBookingsModel As _
        ConsultationEventSession_DeleteConsultationEventSessionBookingsModel) _
  As ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel
    ' The item is created with Attach set to True and gets its model through the initializer; no
    ' data load is awaited here, unlike in LoadListAsync.
    Return New ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel(Me, True) _
      With {.ItemModel = ConsultationEventSession_DeleteConsultationEventSessionBookingsModel}
  End Function

#End Region

  Public Async Function _
    GetItemsAsync(ConsultationEventSession As Guid) As  _
    Task(Of ServerModelListReplyContext(Of ConsultationEventSession_DeleteConsultationEventSessionBookingsModel))

    Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_DeleteConsultationEventSessionBookingsModel) =
        Await New ConsultationEventSessionProxy(Me.UseMaster, False).DeleteConsultationEventSessionBookingsAsync(
          ConsultationEventSession)

    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(
    ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_DeleteConsultationEventSessionBookingsModel)) _
    As Task
    ' A failed reply leaves the current items in place. Only a successful one clears VmList, and
    ' the items are then rebuilt in reply order, each awaiting its InitialiseDataloadAsync in
    ' turn.
    If ServerReply.Success Then
      VmList.Clear()
      For Each MyModel In ServerReply.ModelList
        Await New ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel(Me, True) _
          With {.ItemModel = MyModel}.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("VmList")
    End If
    RefreshCollectionList()
  End Function

End Class

Public Partial Class ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel
  Inherits ListItemBaseViewModel
#Region "Properties"



#End Region


  Public Shared ReadOnly Property ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel_DesignMode() _
  As ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel
    Get
      ' Built on a fresh collection from the parameterless constructor, which skips
      ' InitialiseViewModel; the empty model is assigned through ItemModelBase.
      Dim result = New ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel(
        New ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModelCollection, True)
      'Load test model for design mode.
      Dim dat = New ConsultationEventSession_DeleteConsultationEventSessionBookingsModel
      result.ItemModelBase = dat
      Return result
    End Get
  End Property

End Class
