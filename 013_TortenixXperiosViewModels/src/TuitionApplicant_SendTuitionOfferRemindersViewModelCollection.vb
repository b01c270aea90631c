' Holds the view models for tuition offer reminder rows fetched from the server. GetItemsAsync
' calls the tuition applicant proxy's SendTuitionOfferRemindersAsync, hands the reply to
' LoadListAsync, and returns that same reply so callers can check its outcome. LoadListAsync
' builds and initialises one view model per returned model, in reply order, then refreshes the
' collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class TuitionApplicant_SendTuitionOfferRemindersViewModelCollection
	 Inherits ListBaseViewModelCollection(Of TuitionApplicant_SendTuitionOfferRemindersViewModel)

  ' Constructors
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    ' Used when only a container owns the list, so both parent links are cleared and the
    ' collection is not marked as a dependency view model.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
								 ParentContainerViewModel As IContainerViewModel,
								 Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' With no separate parent given, the updateable parent also serves as ParentViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ' Methods
  Public Overloads Function Add(TuitionApplicant_SendTuitionOfferRemindersModel As TuitionApplicant_SendTuitionOfferRemindersModel) _
	  As TuitionApplicant_SendTuitionOfferRemindersViewModel
    Return New TuitionApplicant_SendTuitionOfferRemindersViewModel(Me, True) With {
        .ItemModel = TuitionApplicant_SendTuitionOfferRemindersModel}
  End Function

  Public Overloads Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SendTuitionOfferRemindersModel))

    ' The second proxy argument is always False here.
    Dim ClientServices As New DataProxy.TuitionApplicantProxy(UseMaster, False)
    Dim ServerReply = Await ClientServices.SendTuitionOfferRemindersAsync()
    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SendTuitionOfferRemindersModel)) As Task

    If ServerReply.Success Then
      ' Rows are cleared only on a successful reply, so a failed call keeps the previous rows.
      VmList.Clear()
      For Each ItemModel In ServerReply.ModelList
        Await New TuitionApplicant_SendTuitionOfferRemindersViewModel(Me, True) With {
            .ItemModel = ItemModel}.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If

    ' Runs on failure too, selecting the first record of whatever rows remain.
    RefreshCollectionList(SetCurrentRecordEnum.SetFirstRecord)

  End Function

End Class
