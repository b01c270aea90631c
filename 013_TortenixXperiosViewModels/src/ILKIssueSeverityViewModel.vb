Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the IssueSeverity View Model
''' </summary>
Public Interface ILKIssueSeverityViewModel
    Inherits ILKBaseViewModel

    Property LKIssueSeverityModel As LKIssueSeverityModel

    ReadOnly Property IssueSeverityDsc As String

    ReadOnly Property IssueSeverityFullDsc As String

    ''' <summary>
    ''' Byte, so importance runs 0 to 255; the same column is repeated on the issue view.
    ''' </summary>
    ReadOnly Property IssueSeverityImportance As Byte

End Interface
