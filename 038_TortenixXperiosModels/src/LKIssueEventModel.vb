' Records one timestamped event on an issue, linked to the issue through IssueID and keyed by
' IssueEventID, which ID returns.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKIssueEventModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property IssueEventID As Guid

    <DataMember()>
    Public Property IssueID As Guid

    ''' <summary>
    ''' This ID is nullable, so an event can carry a RaisedByName without a matching ID.
    ''' </summary>
    <DataMember()>
    Public Property RaisedByZendevioID As Guid?

    <DataMember()>
    Public Property RaisedByName As String

    <DataMember()>
    Public Property IssueEventDetail As String

    <DataMember()>
    Public Property IssueEventDateTime As DateTime

    <DataMember()>
    Public Property EventType As String

    ''' <summary>
    ''' Sentiment is a Decimal, and Vote is a Boolean that stays False when never set.
    ''' </summary>
    <DataMember()>
    Public Property Sentiment As Decimal

    <DataMember()>
    Public Property Vote As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueEventID
        End Get
    End Property

End Class
