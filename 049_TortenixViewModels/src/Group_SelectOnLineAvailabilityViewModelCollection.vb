' Keeps a list of group online-availability view models for a container screen. GetItems fetches
' the rows through GroupProxy and hands the reply to LoadList. On success, LoadList rebuilds
' vmList, raises change notices for vmList and vmFilteredList, and resets the selection. A
' design-mode property supplies a one-item collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class Group_SelectOnLineAvailabilityViewModelCollection
  Inherits ListBaseViewModelCollection(Of Group_SelectOnLineAvailabilityViewModel)
#Region "Constructors"
  Sub New()
  End Sub

  ''' <summary>
  ''' Used when the list stands alone under a container, with no record card or parent view model,
  ''' and not marked as a dependency.
  ''' </summary>
  Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' If ParentViewModel is omitted, the record card also serves as the parent view model.
  ''' </summary>
  Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region
#Region "Loading"
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel))
    If ServerReply.Success = True Then
      ' Clearing first means a reload replaces the old rows instead of adding to them.
      vmList.Clear()
      For Each newModel As Group_SelectOnLineAvailabilityModel In ServerReply.ModelList
        Dim newViewModel As New Group_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = newModel}
      Next
      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")
    End If
    ' This check sits outside the success test, so a failed reply keeps the old rows but still
    ' calls SetSelected with -1 when any rows remain.
    If Me.vmList.Count > 0 Then
      Me.SetSelected(-1, True)
    End If
  End Sub

  Public Function Add(ByVal Group_SelectOnLineAvailabilityModel As Group_SelectOnLineAvailabilityModel) As Group_SelectOnLineAvailabilityViewModel
    Dim newViewModel As New Group_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = Group_SelectOnLineAvailabilityModel}
    Return newViewModel
  End Function

  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
  End Sub
#End Region
#Region "DesignMode"
  Public Shared ReadOnly Property Group_SelectOnLineAvailabilityViewModelCollection_DesignMode As Group_SelectOnLineAvailabilityViewModelCollection
    Get
      Dim newGroup_SelectOnLineAvailabilityViewModelCollection As New Group_SelectOnLineAvailabilityViewModelCollection(Nothing)
      newGroup_SelectOnLineAvailabilityViewModelCollection.vmList.Add(Group_SelectOnLineAvailabilityViewModel.Group_SelectOnLineAvailabilityViewModel_DesignMode)
      Return newGroup_SelectOnLineAvailabilityViewModelCollection
    End Get
  End Property
#End Region
#Region "Get Items"
  <System.Diagnostics.DebuggerStepThrough()>
  Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel))
    Dim DP As New GroupProxy
    ' The reply goes through LoadList before it is returned, so callers get the rebuilt list and
    ' can check Success themselves.
    Dim ServerReply As ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel) = Await DP.SelectOnLineAvailabilityAsync(False)
    LoadList(ServerReply)
    Return ServerReply
  End Function

  <System.Diagnostics.DebuggerStepThrough()>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' There are no lookups to load, so this finishes at once with True.
    Return Await Task.FromResult(True)
  End Function
#End Region
End Class
