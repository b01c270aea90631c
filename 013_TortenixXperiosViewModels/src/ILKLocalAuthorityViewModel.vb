Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Local Authority
''' </summary>
Public Interface ILKLocalAuthorityViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKLocalAuthorityModel As LKLocalAuthorityModel

    ''' <summary>
    ''' The Local Authority Description
    ''' </summary>
    ReadOnly Property LocalAuthorityDsc As String

    ''' <summary>
    ''' The Local Authority Reference Number
    ''' </summary>
    ReadOnly Property LocalAuthorityNo As String
End Interface
