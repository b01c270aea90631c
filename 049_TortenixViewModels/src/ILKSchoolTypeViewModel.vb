Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKSchoolTypeViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the description is read-only.
    ''' </summary>
    Property LKSchoolTypeModel As LKSchoolTypeModel
    ReadOnly Property SchoolTypeDsc As String
End Interface
