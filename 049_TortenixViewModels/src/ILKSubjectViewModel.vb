Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKSubjectViewModel
    Inherits ILKBaseViewModel

    Property LKSubjectModel As LKSubjectModel
    ReadOnly Property SubjectDsc As String
    ''' <summary>
    ''' SubjectImage is nullable and may be Nothing.
    ''' </summary>
    ReadOnly Property SubjectImage As Guid?
End Interface
