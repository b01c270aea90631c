' Declares a ward view model: its settable model, description and optional local-authority Guid.
Imports Tortenix.Xperios.Models

Public Interface ILKWardViewModel
    Inherits ILKBaseViewModel


    Property LKWardModel As LKWardModel
    ReadOnly Property WardDsc As String
    ReadOnly Property LocalAuthority As Guid?

End Interface
