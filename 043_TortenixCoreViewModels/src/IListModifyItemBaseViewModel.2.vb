Imports System.Net.Http.Headers
Imports Tortenix.Xperios.Core

''' <summary>
''' Contract for a list item that loads itself and its lookups and exposes before- and
''' after-update hooks on top of IListItemBaseViewModel.
''' </summary>
Partial Public Interface IListModifyItemBaseViewModel
    Inherits IListItemBaseViewModel


End Interface
