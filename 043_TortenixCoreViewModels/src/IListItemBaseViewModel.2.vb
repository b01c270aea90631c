Imports Tortenix.Xperios.Core

Partial Public Interface IListItemBaseViewModel
    Inherits IUpdateableViewModel

End Interface
