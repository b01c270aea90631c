' Carries one issue row as DataMember properties on a BaseModel subclass. Guid keys for severity,
' area, team and the like sit beside text and numbers for the same items, such as IssueSeverityDsc
' and IssueSeverityImportance. ILKRowBaseModel is met through Archive and an ID that reads
' IssueID.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKIssueModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property IssueID As Guid

    <DataMember>
    Public Property IssueSummary As String

    <DataMember>
    Public Property IssueNo As Integer

    ''' <summary>
    ''' CustomerID, IssueClassification, IssueTeam, RaisedByZendevioID and AllocatedToContactID are
    ''' nullable, whereas IssueSeverity and IssueArea always hold a Guid.
    ''' </summary>
    <DataMember>
    Public Property CustomerID As Guid?

    <DataMember>
    Public Property IssueDateTime As DateTime

    <DataMember>
    Public Property LastUpdateDateTime As DateTime

    <DataMember>
    Public Property IssueStatus As String

    <DataMember>
    Public Property IssueSeverity As Guid

    <DataMember>
    Public Property IssueClassification As Guid?

    <DataMember>
    Public Property IssueTeam As Guid?

    <DataMember>
    Public Property RaisedByZendevioID As Guid?

    <DataMember>
    Public Property RaisedByName As String

    <DataMember>
    Public Property RaisedByEmail As String

    <DataMember>
    Public Property IssueArea As Guid

    <DataMember>
    Public Property ResolvedDate As Date?

    <DataMember>
    Public Property AllocatedToContactID As Guid?

    <DataMember>
    Public Property Rating As Byte

    <DataMember>
    Public Property IssueSeverityDsc As String

    <DataMember>
    Public Property IssueSeverityImportance As Byte

    <DataMember>
    Public Property IssueAreaDsc As String

    <DataMember>
    Public Property IssueClassificationDsc As String

    <DataMember>
    Public Property IssueTeamDsc As String

    <DataMember>
    Public Property CustomerName As String

    <DataMember>
    Public Property AllocatedToName As String

    ''' <summary>
    ''' Archive has no DataMember attribute, unlike the properties above.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID has no setter of its own; setting IssueID changes it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueID
        End Get
    End Property

End Class
