' Exposes one event on an issue over a settable LKIssueEventModel. IssueID is required, the
' raised-by Guid is optional, and RaisedByName is held as separate text.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the IssueEvent View Model
''' </summary>
Public Interface ILKIssueEventViewModel
    Inherits ILKBaseViewModel

    Property LKIssueEventModel As LKIssueEventModel

    ReadOnly Property IssueID As Guid

    ReadOnly Property RaisedByZendevioID As Guid?

    ReadOnly Property RaisedByName As String

    ReadOnly Property IssueEventDetail As String

    ReadOnly Property IssueEventDateTime As DateTime

    ReadOnly Property EventType As String

    ReadOnly Property Sentiment As Decimal

    ReadOnly Property Vote As Boolean

End Interface
