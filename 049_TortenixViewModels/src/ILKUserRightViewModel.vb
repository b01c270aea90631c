' Read-only view linking one user to one user group by their Guid keys, with the group description
' and the user's first and last names alongside.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKUserRightViewModel "

Public Interface ILKUserRightViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKUserRightModel As LKUserRightModel

    Overloads ReadOnly Property UserGroupDsc As String
    Overloads ReadOnly Property UserID As System.Guid
    Overloads ReadOnly Property UserGroup As System.Guid
    Overloads ReadOnly Property FirstName As String
    Overloads ReadOnly Property LastName As String

#End Region


End Interface

#End Region
