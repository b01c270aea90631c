Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Catalogue
''' </summary>
Public Interface ILKProspectusViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKProspectusModel As LKProspectusModel

    ReadOnly Property ProspectusDsc As String

    ReadOnly Property Assignable As Boolean

    ''' <summary>
    ''' Required, while the school type and category below are nullable and may be absent.
    ''' </summary>
    ReadOnly Property BusinessType As Guid

    ReadOnly Property SchoolType As Guid?

    ReadOnly Property SchoolCategory As Guid?
End Interface
