' Keeps a list of view models for vision assignments that match a vision period and a vision
' workflow. GetItems asks the data proxy for the matching models and hands the server reply to
' LoadList, which resets the list and raises change notifications for both list properties.
' GetItems then returns the same reply to the caller. The constructors only wire the parent links,
' and a shared design-mode property builds an instance holding one sample item.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection
  Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel)

  Sub New()
    MyBase.New()
    ' no data to load 
  End Sub

  Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    ' no data to load 
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    ' Only this overload sets the dependency flag explicitly; the other constructors leave the
    ' base default.
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
    MyBase.New()
    ' no data to load 
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' When no parent view model is passed, the record card also serves as the parent view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel))

    ' On a failed reply the current list and its notifications are left untouched.
    If ServerReply.Success Then
      vmList.Clear()
      For Each mdl As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel In ServerReply.ModelList
        Dim vm As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel(Me, True) With {.ItemModel = mdl}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    ' This check sits outside the success branch, so selection still runs after a failed reply if
    ' earlier items remain.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  Public Function Add(VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel) As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel

    Dim newViewModel As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel(Me, True) With {.ItemModel = VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel}
    Return newViewModel

  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

  End Sub

  Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection_DesignMode As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection
    Get
      ' A single Nothing argument resolves to the container-only constructor, so every parent link
      ' is Nothing.
      Dim _Items As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection(Nothing)
      _Items.vmList.Add(VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel.VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel_DesignMode)
      Return _Items
    End Get
  End Property

  Public Async Function GetItems(VisionPeriod As Guid, VisionWorkflow As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel))

    Dim DAL As New VisionAssignmentProxy
    Dim ServerReply = Await DAL.Select_VisionAssignmentByPeriodVisionWorkflowAsync(VisionPeriod, VisionWorkflow, False)
    ' The list is reset before the reply is returned, so it is already current when the caller's
    ' await completes.
    LoadList(ServerReply)
    Return ServerReply

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)


    ' No lookups are loaded; the task completes at once with True.
    Return Await Task.FromResult(True)

  End Function

End Class
