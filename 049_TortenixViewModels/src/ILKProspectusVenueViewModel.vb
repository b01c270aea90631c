Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKProspectusVenueViewModel
    Inherits ILKBaseViewModel

    Property LKProspectusVenueModel As LKProspectusVenueModel
    ''' <summary>
    ''' Both Guids are non-nullable, so neither can be Nothing.
    ''' </summary>
    ReadOnly Property Prospectus As Guid
    ReadOnly Property VenueID As Guid
End Interface
