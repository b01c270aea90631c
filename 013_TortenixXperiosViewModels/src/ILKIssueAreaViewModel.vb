Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Issue Area View Model
''' </summary>
Public Interface ILKIssueAreaViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The model is the only member with a setter.
    ''' </summary>
    Property LKIssueAreaModel As LKIssueAreaModel

    ReadOnly Property IssueAreaDsc As String

End Interface
