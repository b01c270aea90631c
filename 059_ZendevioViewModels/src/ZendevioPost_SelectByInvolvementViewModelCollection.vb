Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Enums

''' <summary>
''' Display list of posts a member is involved in, loaded a page at a time from the server.
''' </summary>
Public Class ZendevioPost_SelectByInvolvementViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioPost_SelectByInvolvementViewModel)

#Region " Constructors "

  ''' <summary>
  ''' Sets no parents and does not call InitialiseViewModel.
  ''' </summary>
  Public Sub New()
    '
    'Standard constructor for VisualBasicFileFull templates.
    'Should NEVER be used for data object viewmodels!
    '
  End Sub

  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    '
    'Constructor for child lists without parent updaterecord viewmodel
    '

    'Set IndependantViewModel.
    'For VisualBasicFileFull and Local List viewmodels (there is no parent updaterecord viewmodel for these viewmodels
    'by default) this should be set to Nothing; otherwise this should be set to False.
    Me.ParentUpdateableViewModel = Nothing
    ' With no updateable parent, both parent references stay Nothing.
    Me.ParentViewModel = Nothing

    'This is a dependant viewmodel and thus is not required for the database object (review) validation.
    MyBase.IsDependancyViewModel = False

    'Set the parent containerviewmodel.
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Set default viewmodel values
    InitialiseViewModel()
  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    '
    'Constructor for child lists (this viewmodel is only contained within another viewmodel - not a page record)
    '

    'Set the child viewmodel's parentviewmodel and parent containing viewmodel.
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    'If a ParentViewModel is not spectified, it's assumed the ParentUpdateableViewModel is also the ParentViewModel 
    'this will be the case for almost all RecordViewModels and ListViewModels.
    If ParentViewModel Is Nothing Then
      ' When ParentViewModel is omitted, the updateable parent also serves as ParentViewModel.
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Set default viewmodel values
    InitialiseViewModel()
  End Sub

#End Region

#Region " Shared Methods "

  Public Overloads Function Add(ByVal ZendevioPost_SelectByInvolvementModel As ZendevioPost_SelectByInvolvementModel) As ZendevioPost_SelectByInvolvementViewModel
    ' Wraps the model the same way LoadListAsync does, with this collection as parent.
    Return New ZendevioPost_SelectByInvolvementViewModel(Me, True) With {.ItemModel = ZendevioPost_SelectByInvolvementModel}
  End Function

#End Region

#Region " Data Methods "

  ''' <summary>
  ''' Does nothing: a modified item is not reloaded on its own, only through GetItemsAsync.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
  End Sub

  ''' <summary>
  ''' Offset and Take page the results within the date range. The raw reply is returned so the
  ''' caller can check Success, because a failure raises no error here.
  ''' </summary>
  Public Async Function GetItemsAsync(ByVal Offset As Integer, ByVal Take As Integer, ByVal ZendevioID As Guid, ByVal PostsMadeBeforeDateTime As DateTime, ByVal PostsMadeSinceDateTime As DateTime) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByInvolvementModel))

    'Get reply from server and load the replied item list
    Dim ServerReply As ServerModelListReplyContext(Of ZendevioPost_SelectByInvolvementModel) = Await New ZendevioPostProxy(UseMaster).SelectByInvolvementAsync(Offset, Take, ZendevioID, PostsMadeBeforeDateTime, PostsMadeSinceDateTime)

    'Load collection list from server reply
    Await LoadListAsync(ServerReply)

    'Return the server reply object
    Return ServerReply
  End Function

  ''' <summary>
  ''' On a failed reply VmList keeps its previous items and no change event is raised, but
  ''' RefreshCollectionList still runs, so the current selection is kept either way. Each item's
  ''' related data is awaited one item at a time before vmList is announced.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioPost_SelectByInvolvementModel)) As Task

    'Check if successful
    If ServerReply.Success Then

      'Clear VmList
      VmList.Clear()

      'Loop through each Model in reply
      For Each RecordModel As ZendevioPost_SelectByInvolvementModel In ServerReply.ModelList

        'Create new viewmodel and initialise with values from model
        Dim RecordViewModel As ZendevioPost_SelectByInvolvementViewModel = New ZendevioPost_SelectByInvolvementViewModel(Me, True) With {.ItemModel = RecordModel}

        'Initialise viewmodel for use - including fully loading data from all related parent models
        Await RecordViewModel.InitialiseDataloadAsync

      Next

      'All items loaded - raise property changed event for VmList (ItemsSource binding)
      RaisePropertyChanged("vmList")

    End If

    'Refresh CollectionListItem (Item.ViewModels of this collection's VmList) based on reply,
    'using the ItemsSource's CurrentItem as the new CollectionListItems CurrentListItem.
    RefreshCollectionList(SetCurrentRecordEnum.PreserveCurrentRecord)

  End Function

#End Region

End Class
