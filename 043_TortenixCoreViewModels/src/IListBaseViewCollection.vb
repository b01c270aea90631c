Partial Public Interface IListBaseViewCollection
  Inherits IUpdateableViewModel


  ReadOnly Property MenuBarButtonCommand As Object
  Property ShowSelectCheckBox As Boolean


  ''' <summary>
  ''' Menuitem for use by the Menu Framework. Should be unique for the item and menus.
  ''' </summary>
  ''' <returns></returns>
  Property MenuItem As MenuItem
  ''' <summary>
  ''' Two parent references are kept separately, both typed as IUpdateableViewModel, in addition
  ''' to the container.
  ''' </summary>
  Property ParentUpdateableViewModel As IUpdateableViewModel
  Property ParentViewModel As IUpdateableViewModel
  Property ParentContainerViewModel As IContainerViewModel
  ''' <summary>
  ''' Whether the item is among the selected items; list items read and set their IsSelected here.
  ''' </summary>
  Default Property IsSelected(Itm As IListItemBaseViewModel) As Boolean

End Interface
