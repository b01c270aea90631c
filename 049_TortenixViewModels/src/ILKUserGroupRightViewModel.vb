' Read-only view of one access grant: a user group key, a function key string, and separate read,
' write and execute flags that each stand alone. Only the model is settable.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKUserGroupRightViewModel "

Public Interface ILKUserGroupRightViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKUserGroupRightModel As LKUserGroupRightModel

    Overloads ReadOnly Property UserGroup As System.Guid
    Overloads ReadOnly Property FunctionKey As String
    Overloads ReadOnly Property ReadAccess As Boolean
    Overloads ReadOnly Property WriteAccess As Boolean
    Overloads ReadOnly Property ExecuteAccess As Boolean

#End Region


End Interface

#End Region
