' View-model contract over a settable LKUserGroupRightModel, giving a user group's read, write and
' execute flags for one function key.
Imports Tortenix.Xperios.Models
Public Interface ILKUserGroupRightViewModel
    Inherits ILKBaseViewModel


    Property LKUserGroupRightModel As LKUserGroupRightModel

    ReadOnly Property UserGroup As Guid
    ReadOnly Property FunctionKey As String
    ReadOnly Property ReadAccess As Boolean
    ReadOnly Property WriteAccess As Boolean
    ReadOnly Property ExecuteAccess As Boolean

End Interface
