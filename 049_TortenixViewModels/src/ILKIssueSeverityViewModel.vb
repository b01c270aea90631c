Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKIssueSeverityViewModel
    Inherits ILKBaseViewModel

    Property LKIssueSeverityModel As LKIssueSeverityModel
    ReadOnly Property IssueSeverityDsc As String
    ReadOnly Property IssueSeverityFullDsc As String
    ''' <summary>
    ''' A Byte, so importance is limited to 0 through 255.
    ''' </summary>
    ReadOnly Property IssueSeverityImportance As Byte

End Interface
