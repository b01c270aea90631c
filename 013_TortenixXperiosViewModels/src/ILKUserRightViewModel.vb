' View-model contract over a settable LKUserRightModel, joining a user to a user group with names
' and the group description.
Imports Tortenix.Xperios.Models
Public Interface ILKUserRightViewModel
    Inherits ILKBaseViewModel


    Property LKUserRightModel As LKUserRightModel

    ReadOnly Property UserGroupDsc As String
    ReadOnly Property UserID As Guid
    ReadOnly Property UserGroup As Guid
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String

End Interface
