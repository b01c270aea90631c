Imports Tortenix.Xperios.Core

''' <summary>
''' Base model for List Items that can be modified
''' </summary>
Partial Public MustInherit Class ListModifyItemBaseViewModel
    Inherits ListItemBaseViewModel
    Implements IListModifyItemBaseViewModel

End Class
