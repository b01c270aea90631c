Imports System.ComponentModel
Imports Tortenix.Xperios.Core

''' <summary>
''' Collection-level contract for a lookup list, covering loading, filtering, selection and the
''' lookup command.
''' </summary>
Partial Public Interface ILKBaseViewModelCollection
    Inherits IBaseViewModel

#Region "Properties"
    Property EmbeddedInConsole As Boolean 'Set to true when in a console

    Property LookupOpacity As Decimal

    Property SelectedLKModel As ILKBaseViewModel 'Gets set from the control trying to populate the LVM

    ''' <summary>
    ''' Selects by position, so Index must match the current order of the list.
    ''' </summary>
    Function SetSelectedAsync(ByVal Index As Integer) As Task
    Function SetCurrentLKViewModelAsync(ByVal SelectedLKViewModel As ILKBaseViewModel) As Task
    Function InitialLoadLookupItemAsync() As Task(Of ServerReplyContext)
    Function LoadLookupItemAsync() As Task(Of ServerReplyContext)
#End Region

#Region "Commands"
#End Region

#Region "Methods"
    Sub FilterChanged()
    Sub ClearLastSelected()

#End Region
End Interface
