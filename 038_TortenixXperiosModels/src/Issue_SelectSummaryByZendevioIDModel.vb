' Carries one row of an issue summary as a flat set of serializable properties. Each issue's key
' fields sit beside display descriptions for its area, team, severity, classification and
' assignee. Every property has its own default, so an unfilled instance still holds usable values.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core


Public Class Issue_SelectSummaryByZendevioIDModel
    Inherits ListBaseModel


#Region " Base Properties "
#Region " Data Members "
    <DataMember()> Public Property ContactID As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property IssueID As Guid = Guid.Empty
    <DataMember()> Public Property IssueSummary As String = ""
    <DataMember()> Public Property IssueNo As Integer = 0
    ''' <summary>
    ''' DateTime.Now is read each time an instance is constructed, so an unfilled instance carries
    ''' its creation time, not DateTime.MinValue.
    ''' </summary>
    <DataMember()> Public Property IssueDateTime As DateTime = DateTime.Now
    <DataMember()> Public Property LastUpdateDateTime As DateTime = DateTime.Now
    <DataMember()> Public Property IssueStatus As String = ""
    <DataMember()> Public Property IssueSeverity As Guid = Guid.Empty
    <DataMember()> Public Property IssueClassification As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property IssueTeam As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property IssueArea As Guid = Guid.Empty
    <DataMember()> Public Property ResolvedDate As System.Nullable(Of DateTime) = Nothing
    <DataMember()> Public Property AllocatedToContactID As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property IssueAreaDsc As String = ""
    ''' <summary>
    ''' Team, classification and assignee descriptions default to Nothing rather than an empty
    ''' string, like their nullable Guid counterparts, so readers must null-check them.
    ''' </summary>
    <DataMember()> Public Property IssueTeamDsc As String = Nothing
    <DataMember()> Public Property IssueSeverityDsc As String = ""
    <DataMember()> Public Property IssueClassificationDsc As String = Nothing
    <DataMember()> Public Property AllocatedToDsc As String = Nothing
#End Region ' Data Members
#End Region ' Base Properties

End Class ' Issue_SelectSummaryByZendevioIDModel
