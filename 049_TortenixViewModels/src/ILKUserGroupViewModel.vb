' Read-only view of a user group that exposes only its description; the model is the only settable
' member.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKUserGroupViewModel "

Public Interface ILKUserGroupViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKUserGroupModel As LKUserGroupModel

    Overloads ReadOnly Property UserGroupDsc As String

#End Region

End Interface

#End Region
