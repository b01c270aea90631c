Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKTeacherContractViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the description is read-only.
    ''' </summary>
    Property LKTeacherContractModel As LKTeacherContractModel
    ReadOnly Property TeacherContractDsc As String
End Interface
