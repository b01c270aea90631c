Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKIssueEventViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the other members are read-only display values.
    ''' </summary>
    Property LKIssueEventModel As LKIssueEventModel
    ReadOnly Property IssueID As Guid
    ReadOnly Property AuthorZendevioID As Guid
    ReadOnly Property AuthorName As String
    ReadOnly Property IssueEventDetail As String
    ''' <summary>
    ''' Date is a value type here, so this is never Nothing.
    ''' </summary>
    ReadOnly Property IssueEventDateTime As Date
    ReadOnly Property EventType As String

End Interface
