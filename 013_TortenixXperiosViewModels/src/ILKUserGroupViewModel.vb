' View-model contract over a settable LKUserGroupModel, exposing only the group description.
Imports Tortenix.Xperios.Models
Public Interface ILKUserGroupViewModel
    Inherits ILKBaseViewModel


    Property LKUserGroupModel As LKUserGroupModel

    ReadOnly Property UserGroupDsc As String

End Interface
