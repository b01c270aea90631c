Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

Public Class CustomerAssociationViewModelCollection
  Inherits ListBaseViewModelCollection(Of CustomerAssociationViewModel)

#Region "Constructors"

  Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' When using this constructor, will automatically add a child collection to the ParentViewModel.ChildCollections.
  ''' </summary>
  ''' <param name="ParentRecordCardViewModel"></param>
  ''' <param name="ParentContainerViewModel"></param>
  ''' <param name="ParentViewModel"></param>
  ''' <param name="IsDependancyViewModel"></param>
  Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
    MyBase.New()

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    'The reason I wrote this in SUCH a fucked up way is so that by default, the ParentViewModel IS the recordcard, but if I pass a different ParentViewModel
    'it is not replaced by the recordcardviewmodel. This is important as there are cases when the recordcard pass another ViewModel which has the CustomerAssociationCollection as a child.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    'Dependancy viewmodels have to be loaded explicitly
    'They will not be in the list of CardLists kept by the Application Lists, since the resultset of a dependancy ViewModel is Query-dependent
    'eg: loading a dependancy lists of Jobs by CustomerID
    Me.IsDependancyViewModel = IsDependancyViewModel

    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub

#End Region

#Region "Methods"

#Region "Loaders"

  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of CustomerAssociationModel))

    If ServerReply.Success Then
      'Fill the list
      vmList.Clear()

      For Each item In ServerReply.ModelList
        ' Nothing in this loop adds to vmList, so the Count check and selection below depend on
        ' the CustomerAssociationViewModel constructor putting the item into this collection.
        Dim a As New CustomerAssociationViewModel(Me, True) With {.ItemModelBase = item}
      Next
      RaisePropertyChanged(NameOf(vmList))
      RaisePropertyChanged(NameOf(vmFilteredList))
    End If
    ' This also runs when the reply failed, so the previous list stays in place and its first
    ' item is selected again.
    If vmList.Count > 0 Then Me.SetSelected(, True)
  End Sub
  ''' <summary>
  ''' Loads a list of dependany viewmodels based on a list of models.
  ''' Will also raise the relevant events needed to refreh the view
  ''' </summary>
  ''' <param name="ItemList"></param>
  Public Sub LoadDependantList(ByVal ItemList As List(Of CustomerAssociationModel))
    ' A new collection replaces the old one instead of clearing it, so bindings must pick up the
    ' PropertyChanged raised below to see the new items.
    vmList = New ObservableCollection(Of CustomerAssociationViewModel)

    For Each item In ItemList
      Dim a As New CustomerAssociationViewModel(Me, True) With {.ItemModel = item}
    Next

    If vmList.Count > 0 Then Me.SetSelected(, True)
    RaisePropertyChanged(NameOf(vmList))
    RaisePropertyChanged(NameOf(vmFilteredList))
  End Sub
  Public Overloads Function Add(ByVal CustomerAssociationModel As CustomerAssociationModel) As CustomerAssociationViewModel

    ' The view model's ID comes from the model's CustomerAssociation value, which is the key
    ' RefreshModifiedItem searches by.
    Dim a As New CustomerAssociationViewModel(Me, True) With {.ID = CustomerAssociationModel.CustomerAssociation, .ItemModelBase = CustomerAssociationModel}
    Return a

  End Function

  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    Dim vm = (From List In vmList Where List.ID = ID).FirstOrDefault
    ' The ID must be in vmList, or vm is Nothing and this call throws.
    vm.RaisePropertyChanged()

  End Sub

  Public Sub IncrementUpdateStages()
    If Not Me.ParentRecordCardViewModel Is Nothing Then
      ' This adds one stage when at least one item has a non-null model that is added, modified
      ' or deleted, so three changed items still count as one stage.
      If (From list In vmList Where Not list.ItemModelBase Is Nothing AndAlso list.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        Me.ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' This Property is implemented for Designmode testing of the Viewmodel.
  ''' It also must be implemented if used in the DataTemplate of a Container
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property CustomerAssociationViewModelCollection_DesignMode() As CustomerAssociationViewModelCollection
    Get

      Dim a As New CustomerAssociationViewModelCollection
      ' The design-mode instance has no parent record card, so IncrementUpdateStages and
      ' UpdateListAsync never report progress for it.
      a.vmList.Add(CustomerAssociationViewModel.CustomerAssociationViewModel_DesignMode)

      Return a
    End Get
  End Property

#End Region

#Region "Update Procedures"
  Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
    Dim IRS As New CustomerAssociationProxy
    Dim Reply As ServerModelReplyContext(Of CustomerAssociationModel) = Await IRS.GetCustomerAssociationAsync(ID)
    If Reply.Success Then
      ' On a failed reply or an empty model the current list is left untouched, but the reply is
      ' still returned.
      If Not Reply.Model Is Nothing Then
        'Fill the list
        vmList.Clear()

        Dim a As New CustomerAssociationViewModel(Me, True) With {.ItemModelBase = Reply.Model}
        ' Dependency collections skip lookups and rely on their parent to load them.
        If Not Me.IsDependancyViewModel Then
          Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Me.SetSelected(, True)

        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))
      End If
    End If

    Return Reply
  End Function

  Public Async Function GetItemsByCustomerID(ByVal CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
    Dim IRS As New CustomerAssociationProxy
    Dim Reply As ServerModelListReplyContext(Of CustomerAssociationModel) = Await IRS.GetCustomerAssociationByCustomerIDAsync(CustomerID)
    ' The reply is returned as is, including on failure, so callers must check Success
    ' themselves.
    Me.LoadList(Reply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' This loads a list of associated Customers.
  ''' This usually occurs in the case of multiple Users for one Zendevio.
  ''' </summary>
  ''' <param name="ZendevioID"></param>
  ''' <returns></returns>
  Public Async Function GetItemsByZendevioID(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
    Dim IRS As New CustomerAssociationProxy
    Dim Reply As ServerModelListReplyContext(Of CustomerAssociationModel) = Await IRS.GetCustomerAssociationByZendevioIDAsync(ZendevioID)
    Me.LoadList(Reply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return Reply
  End Function


#End Region

#Region "IUpdateableViewModel"

  ''' <summary>
  ''' Inserts or Modifys the corresponding model in the database
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    ' When nothing changed, no server call is made and this default reply is returned, with
    ' UpdateProgress left unchanged.
    Dim SAS As New ServerReplyContext
    Dim ASD As New CustomerAssociationProxy
    ' Deleted items are included, so removals go to the server in the same list call as inserts
    ' and changes.
    Dim CustomerAssociationModelList = (From list In vmList Where Not list.ItemModelBase Is Nothing AndAlso list.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(x) x.ItemModel).ToList
    If CustomerAssociationModelList.Count > 0 Then
      'this handles all independant model updates
      SAS = Await ASD.UpdateCustomerAssociationListAsync(CustomerAssociationModelList)
      If Not Me.ParentRecordCardViewModel Is Nothing Then
        ' This increments once per collection, however many models were sent, matching the
        ' single UpdateStages increment in IncrementUpdateStages.
        Me.ParentRecordCardViewModel.UpdateProgress += 1
      End If

    End If
    Return SAS
  End Function
#End Region

#Region "ILookups"
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' There are no lookups to load, so this always reports success.
    Return Await Task.FromResult(True)
  End Function
#End Region

#End Region
End Class
