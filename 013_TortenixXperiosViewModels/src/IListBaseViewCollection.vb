Imports Tortenix.Xperios.Core

''' <summary>
''' List container: selection is exposed as an untyped Object array, and the button command as
''' Object.
''' </summary>
Public Interface IListBaseViewCollection
    Inherits IUpdateableViewModel


    ReadOnly Property MenuBarButtonCommand As Object
    Property ShowSelectCheckBox As Boolean

    Property MenuItem As MenuItem
    Property SelectedViewModelArray As Object()

End Interface
