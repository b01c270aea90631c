Imports Tortenix.Xperios.Core

''' <summary>
''' List container: selection is exposed as an untyped Object array, and the button command as
''' Object.
''' </summary>
Partial Public Interface IListBaseViewCollection
    Inherits IUpdateableViewModel

    Property SelectedViewModelArray As Object()

End Interface
