''' <summary>
''' Builds on IUpdateableBaseViewModel, not IUpdateableViewModel, so the toolbar and state members
''' are not part of this contract.
''' </summary>
Partial Public Interface IDialogWithList
  Inherits IUpdateableBaseViewModel
  Function InitialiseList(ByVal Param As String) As ILKBaseViewModelCollection

  ''' <summary>
  ''' IUpdateableViewModel of the ParentListViewModel requesting aDialogWindow
  ''' </summary>
  ''' <returns></returns>
  Property ParentUpdateableViewModel As IUpdateableViewModel

  Property ParentContainerViewModel As IContainerViewModel


End Interface
