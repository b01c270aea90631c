Imports System.Threading.Tasks

Partial Public Interface ILKBaseViewModelCollection
  Inherits IBaseViewModel

  ''' <summary>
  ''' Implemented where lookups need to be loaded in a specific sequence
  ''' </summary>
  Property AutoSelect As Boolean

  Property IsLoaded As Boolean


  Property MenuItem As MenuItem


  ''' <summary>
  ''' Set to the actual Visible LK viewmodel in the DevExpress List i.e. in the RootListViewModel
  ''' </summary>
  Property CurrentLKModel As ILKBaseViewModel

  Sub RefreshModifiedItem(ByVal ID As Guid)
  ''' <summary>
  ''' Predicate is optional and passed as a string. InitialLoadLookupItemsAsync is a separate
  ''' method for the first load.
  ''' </summary>
  Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)

  Sub RefreshLookupList()

  Property LKFilter As String
  Property ShowHelpPopup As Boolean
  ''' <summary>
  ''' Write-only, so filter text can be set through this member but never read back from it.
  ''' </summary>
  WriteOnly Property LKFilterText As String
  ''' <summary>
  ''' Returns LKBaseViewModel instances, while CurrentLKModel is typed by the ILKBaseViewModel
  ''' interface.
  ''' </summary>
  Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

  ReadOnly Property LookupCommand As Object


  Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

  ''' <summary>
  ''' Takes an ILKBaseViewModel argument. SelectedViewModel is a separate property typed as
  ''' IUpdateableViewModel.
  ''' </summary>
  Property SelectedAction As Action(Of ILKBaseViewModel)

  Property SelectedViewModel As IUpdateableViewModel
  Sub LookupCommandExecute(ByVal Param As String)
  Function LookupCommandCanExecute() As Boolean

End Interface
