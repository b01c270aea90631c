Imports System.ComponentModel
Imports Tortenix.Xperios.Core

''' <summary>
''' Collection-level contract for a lookup list, covering loading, filtering, selection and the
''' lookup command.
''' </summary>
Public Interface ILKBaseViewModelCollection
    Inherits IBaseViewModel

#Region "Properties"
    Property EmbeddedInConsole As Boolean 'Set to true when in a console

    Property LookupOpacity As Decimal
    Property AutoSelect As Boolean 'Used to automatically select first item
    Property IsLoaded As Boolean 'Set to handle UI Load event firing on pages
    Property MenuItem As MenuItem 'Used to store selected Menu Item

    Property SelectedLKModel As ILKBaseViewModel 'Gets set from the control trying to populate the LVM
    Property CurrentLKModel As ILKBaseViewModel 'Used to store current selected item

    Property LKFilter As String
    Property ShowHelpPopup As Boolean

    ''' <summary>
    ''' Write-only, so filter text can be pushed in but not read back through this member.
    ''' </summary>
    WriteOnly Property LKFilterText As String

    Property DisplayContainerViewModel As DisplayContainerViewModel
    Property SelectedAction As Action(Of ILKBaseViewModel)
    Property SelectedViewModel As IUpdateableViewModel

    ''' <summary>
    ''' Predicate defaults to an empty string when it is omitted.
    ''' </summary>
    Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
    ''' <summary>
    ''' Selects by position, so Index must match the current order of the list.
    ''' </summary>
    Function SetSelectedAsync(ByVal Index As Integer) As Task
    Function SetCurrentLKViewModelAsync(ByVal SelectedLKViewModel As ILKBaseViewModel) As Task
    Function InitialLoadLookupItemAsync() As Task(Of ServerReplyContext)
    Function LoadLookupItemAsync() As Task(Of ServerReplyContext)
    Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
#End Region

#Region "Commands"
    ReadOnly Property LookupCommand() As Object
#End Region

#Region "Methods"
    Sub FilterChanged()
    ''' <summary>
    ''' Returns the concrete LKBaseViewModel type, not ILKBaseViewModel.
    ''' </summary>
    Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
    ''' <summary>
    ''' Refreshes a single item identified by its Guid ID.
    ''' </summary>
    Sub RefreshModifiedItem(ByVal ID As Guid)
    Sub RefreshLookupList()
    Sub ClearLastSelected()

    Sub LookupCommandExecute(ByVal Param As String)
    Function LookupCommandCanExecute() As Boolean
#End Region
End Interface
