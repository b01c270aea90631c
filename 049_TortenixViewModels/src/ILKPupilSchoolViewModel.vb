Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKPupilSchoolViewModel
    Inherits ILKBaseViewModel

    Property LKPupilSchoolModel As LKPupilSchoolModel
    ''' <summary>
    ''' SchoolID is nullable while PupilID is not, so a row may carry no school key.
    ''' </summary>
    ReadOnly Property SchoolID As Guid?
    ReadOnly Property PupilID As Guid
    ReadOnly Property EducationEstablishment As String
    ReadOnly Property StartDate As Date
    ''' <summary>
    ''' EndDate is nullable and may be Nothing; StartDate always holds a date.
    ''' </summary>
    ReadOnly Property EndDate As Date?
End Interface
