Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKLocalAuthorityViewModel
    Inherits ILKBaseViewModel

    Property LKLocalAuthorityModel As LKLocalAuthorityModel
    ReadOnly Property LocalAuthorityDsc As String
    ''' <summary>
    ''' LocalAuthorityNo is a String, so this contract does not restrict it to digits.
    ''' </summary>
    ReadOnly Property LocalAuthorityNo As String
End Interface
