' Fills a list of category view models for one vision observation section from a server query.
' GetItems asks a VisionObservationCategoryProxy for the categories matching a section and a
' section response. LoadList then clears vmList, builds one view model per returned model with
' this collection as its owner, and raises change notices for vmList and vmFilteredList before
' selecting. The constructors set the parent links the base collection uses, and a shared
' design-mode instance supplies sample data.
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection
  Inherits Core.ViewModels.ListBaseViewModelCollection(Of VisionObservationCategory_SelectByVisionObservationSectionViewModel)
#Region "Constructor"
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Used when the list hangs only off a container: both parent links are cleared and the list is
  ''' marked as not a dependency.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel)
    MyBase.New()
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
  Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                 Optional ByVal ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' With no explicit parent, the record card itself becomes the parent, so ParentViewModel is
    ' never left empty when a card is given.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region

#Region "LoadList"
  Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel))
    ' A failed reply leaves vmList and its change notices untouched, so the previous items stay in
    ' place.
    If ServerReply.Success Then
      vmList.Clear()
      For Each obj In ServerReply.ModelList
        Dim ViewModel = New VisionObservationCategory_SelectByVisionObservationSectionViewModel(Me, True) With {.ItemModel = obj}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    ' This runs whether or not the reply succeeded, so a failed reload still reselects among the
    ' old items when any exist.
    If vmList.Count > 0 Then SetSelected(-1, True)
  End Sub
#End Region

#Region "Add"
  Public Function Add(ByVal VisionObservationCategory_SelectByVisionObservationSectionModel As VisionObservationCategory_SelectByVisionObservationSectionModel) As VisionObservationCategory_SelectByVisionObservationSectionViewModel
    ' The new view model gets this collection as its owner and the given model as its ItemModel,
    ' and is returned to the caller.
    Dim ViewModel = New VisionObservationCategory_SelectByVisionObservationSectionViewModel(Me, True) With {.ItemModel = VisionObservationCategory_SelectByVisionObservationSectionModel}
    Return ViewModel
  End Function
#End Region

  ''' <summary>
  ''' Left empty, so a modified item's ID is ignored and nothing is reloaded.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
  End Sub

#Region "DesignMode"
  Public Shared ReadOnly Property VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection_DesignMode As VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection
    Get
      ' Built with a null container, so the sample instance has no parent links.
      Dim ReturnItem As New VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection(Nothing)
      ReturnItem.vmList.Add(VisionObservationCategory_SelectByVisionObservationSectionViewModel.VisionObservationCategory_SelectByVisionObservationSectionViewModel_DesignMode)
      Return ReturnItem
    End Get
  End Property
#End Region

#Region "GetItems"
  Public Async Function GetItems(VisionObservationSection As Guid, VisionObservationSectionResponse As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel))
    Dim DataProxy = New VisionObservationCategoryProxy
    Dim ServerReply = Await DataProxy.SelectByVisionObservationSectionAsync(VisionObservationSection,
                                                             VisionObservationSectionResponse,
                                                             False)
    ' The reply is loaded first and then returned, so callers can still check Success or read
    ' ModelList themselves.
    LoadList(ServerReply)
    Return ServerReply
  End Function
#End Region

#Region "LoadLookups"
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Completes at once with True because this list loads no lookups.
    Return Await Task.FromResult(True)
  End Function
#End Region

End Class
