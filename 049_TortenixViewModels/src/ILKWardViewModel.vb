' Read-only view of a ward: its description and an optional local authority key that may be
' Nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKWardViewModel "

Public Interface ILKWardViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKWardModel As LKWardModel

    Overloads ReadOnly Property WardDsc As String
    Overloads ReadOnly Property LocalAuthority As System.Guid?

#End Region


End Interface

#End Region
