Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Enums


Partial Public Class TuitionApplicant_RemoveApplicantWithIntegrityViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_RemoveApplicantWithIntegrityViewModel)
  
  ''' <summary> Create An Empty TuitionApplicant_RemoveApplicantWithIntegrity-ViewModelCollection With The Specified Parent Container Model And Dependancies. </summary>
  ''' <remarks> Designer Generated Function Should Not Be Edited Directly Or An Infinite Loop Will Occur. </remarks>
  Public Sub New()
    MyBase.New
    
  End Sub
  
  ''' <summary> Create An Empty TuitionApplicant_RemoveApplicantWithIntegrity-ViewModelCollection With The Specified Parent Container Model And Dependancies. </summary>
  ''' <remarks> Designer Generated Function Should Not Be Edited Directly Or An Infinite Loop Will Occur. </remarks>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New
    ' The container-only form leaves both parent view models empty and marks the collection as
    ' not a dependency.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    
    DefineMenuToolBar()
    
  End Sub
  
  ''' <summary> Create An Empty TuitionApplicant_RemoveApplicantWithIntegrity-ViewModelCollection With The Specified Parent Update able Model, Parent Container Model And Dependancies. </summary>
  ''' <remarks> Designer Generated Function Should Not Be Edited Directly Or An Infinite Loop Will Occur. </remarks>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      ' ParentViewModel falls back to the updateable parent when none is given.
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    
    DefineMenuToolBar()
    
  End Sub
  
  ''' <summary> Create a TuitionApplicant_RemoveApplicantWithIntegrity-ViewModel With The Specified Parent Container Model And Sub Model Dependancies. </summary>
  Public Function Add(TuitionApplicant_RemoveApplicantWithIntegrityModel As TuitionApplicant_RemoveApplicantWithIntegrityModel) As TuitionApplicant_RemoveApplicantWithIntegrityViewModel
    ' The constructor attaches the item to VmList. ItemModel is set afterwards, so
    ' InitialiseViewModel runs before the model exists.
    Return New TuitionApplicant_RemoveApplicantWithIntegrityViewModel(Me, True) With {.ItemModel = TuitionApplicant_RemoveApplicantWithIntegrityModel}
    
  End Function
  
  Public Async Function GetItemsAsync(ByVal TuitionApplicant As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TuitionApplicant_RemoveApplicantWithIntegrityModel))
    ' The reply is returned whether or not it succeeded, so callers must check Success
    ' themselves.
    Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TuitionApplicant_RemoveApplicantWithIntegrityModel) = Await New Tortenix.Xperios.DataProxy.TuitionApplicantProxy(Me.UseMaster, False).RemoveApplicantWithIntegrityAsync(TuitionApplicant)
    Await LoadListAsync(ServerReply)
    Return ServerReply
    
  End Function
  
  Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TuitionApplicant_RemoveApplicantWithIntegrityModel)) As Task
    ' On failure the current list is kept unchanged, but the refresh below still runs.
    If ServerReply.Success Then
      ' Each item adds itself through Attach:=True, so the list is cleared first to avoid
      ' keeping earlier rows. An empty ModelList leaves the list empty.
      VmList.Clear()
      For Each RemoveApplicantWithIntegrityModel In ServerReply.ModelList
        ' With ConfigureAwait(False), the later loop passes, the change notification and the
        ' refresh may continue away from the caller's context.
        Await New TuitionApplicant_RemoveApplicantWithIntegrityViewModel(ParentCollection:=Me, Attach:=True) With {.ItemModel = RemoveApplicantWithIntegrityModel}.InitialiseDataloadAsync().ConfigureAwait(False)
      Next
      RaisePropertyChanged(NameOf(VmList))
    End If
    ' The last record becomes current after a load, including after a failed one.
    RefreshCollectionList(SetCurrentRecordEnum.Last)
    
  End Function
  
End Class
