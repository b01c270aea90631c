Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKIssueKnownViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the other members are read-only display values.
    ''' </summary>
    Property LKIssueKnownModel As LKIssueKnownModel
    ReadOnly Property IssueDsc As String
    ReadOnly Property IssueFullDsc As String
    ReadOnly Property Status As String
    ReadOnly Property DateCreated As Date
    ''' <summary>
    ''' These three dates are nullable, unlike DateCreated, so a missing value reads as Nothing
    ''' rather than as a default date.
    ''' </summary>
    ReadOnly Property DateExpected As Date?
    ReadOnly Property DateResolved As Date?
    ReadOnly Property DateRead As Date?

End Interface
