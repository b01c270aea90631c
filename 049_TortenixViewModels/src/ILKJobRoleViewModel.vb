Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKJobRoleViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the description is exposed read-only.
    ''' </summary>
    Property LKJobRoleModel As LKJobRoleModel
    ReadOnly Property JobRoleDsc As String

End Interface
