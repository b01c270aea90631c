' Fetches vision-assignment records for one Guid through VisionAssignmentProxy and presents them
' as a list of child view models. GetItems awaits the proxy, hands the reply to LoadList, then
' returns that same reply so callers can check Success themselves. LoadList replaces vmList only
' on success and raises change notices for both vmList and vmFilteredList. A shared design-mode
' property supplies a one-item collection for the designer, and LoadLookups has nothing to load.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Global
Imports Tortenix.Enumerations

Public Class VisionAssignment_Select_VisionAssignmentByIdViewModelCollection
  Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByIdViewModel)

#Region " Constructors "

  Public Sub New()
    MyBase.New
  End Sub 'New

  ''' <summary>
  ''' This constructor takes only a container: it sets no record card or parent view model, and it
  ''' marks the collection as not a dependency view model.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub 'New

  ''' <summary>
  ''' When ParentViewModel is omitted, the record card also serves as the parent view model.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub 'New

#End Region 'Constructors

#Region "Methods"

#Region " Private "

  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel))
    If ServerReply.Success Then
      ' The list is cleared only after a successful reply, so a failed reply keeps the previous
      ' items.
      vmList.Clear()
      Dim vm As VisionAssignment_Select_VisionAssignmentByIdViewModel
      For Each item As VisionAssignment_Select_VisionAssignmentByIdModel In ServerReply.ModelList
        ' Each view model gets this collection as its owner and wraps the server model as its
        ' ItemModel.
        vm = New VisionAssignment_Select_VisionAssignmentByIdViewModel(Me, True) With {.ItemModel = item}
      Next
      RaisePropertyChanged(NameOf(vmList))
      RaisePropertyChanged(NameOf(vmFilteredList))
    End If
    ' This check sits outside the success branch, so SetSelected runs whenever items remain, even
    ' after a failed reply.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub 'LoadList

#End Region 'Private

#Region " Public "

  Public Overloads Function Add(ByVal VisionAssignment_Select_VisionAssignmentByIdModel As VisionAssignment_Select_VisionAssignmentByIdModel) As VisionAssignment_Select_VisionAssignmentByIdViewModel
    Dim VisionAssignment_Select_VisionAssignmentByIdViewModel As New VisionAssignment_Select_VisionAssignmentByIdViewModel(Me, True) With {.ItemModel = VisionAssignment_Select_VisionAssignmentByIdModel}
    Return VisionAssignment_Select_VisionAssignmentByIdViewModel
  End Function 'Add

  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
  End Sub 'RefreshModifiedItem

#End Region 'Public

#End Region 'Methods

#Region "Designer Support Properties"

  Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByIdViewModelCollection_DesignMode As VisionAssignment_Select_VisionAssignmentByIdViewModelCollection
    Get
      ' This uses the container-only constructor with Nothing, so no parent links are set.
      Dim VisionAssignment_Select_VisionAssignmentByIdViewModelCollection As New VisionAssignment_Select_VisionAssignmentByIdViewModelCollection(Nothing)
      VisionAssignment_Select_VisionAssignmentByIdViewModelCollection.vmList.Add(VisionAssignment_Select_VisionAssignmentByIdViewModel.VisionAssignment_Select_VisionAssignmentByIdViewModel_DesignMode)
      Return VisionAssignment_Select_VisionAssignmentByIdViewModelCollection
    End Get
  End Property 'VisionAssignment_Select_VisionAssignmentByIdViewModelCollection_DesignMode

#End Region 'Designer Support Properties

#Region " Get Items "

  Public Overloads Async Function GetItems(VisionAssignment As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel))
    ' Each call creates a new proxy, and the reply is loaded into this collection before it is
    ' returned.
    Dim proxy As New VisionAssignmentProxy
    Dim ServerReply = Await proxy.Select_VisionAssignmentByIdAsync(VisionAssignment, False)
    LoadList(ServerReply)
    Return ServerReply
  End Function

#End Region 'Get Items

#Region " Load Lookups "

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' This completes at once with True, and no lookup data is loaded here.
    Return Await Task.FromResult(True)
  End Function 'LoadLookups

#End Region 'Load Lookups

End Class 'VisionAssignment_Select_VisionAssignmentByIdViewModelCollection
