' Defines an issue team record card and the member rows that link users to a team. A team owns a
' list of member models. AddIssueTeamMember creates a member already tied to the team's key, and
' the caller then sets its UserID.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class IssueTeamMemberModel
    Inherits ListBaseModel

#Region "Properties"
    ' Column Properties
    <DataMember()> Public Property IssueTeamMember() As Guid

    <DataMember()> Public Property IssueTeam() As Guid

    <DataMember()> Public Property UserID() As Guid
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        IssueTeamMember = Guid.NewGuid()
        ' Both links start as Guid.Empty, so a member built directly stays unlinked until
        ' IssueTeam and UserID are assigned.
        IssueTeam = Guid.Empty
        UserID = Guid.Empty
    End Sub
#End Region

End Class

Public Class IssueTeamModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return IssueTeamDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblIssueTeam"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return IssueTeam
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property IssueTeam() As Guid

    <DataMember()> Public Property IssueTeamDsc() As String

    <DataMember()> Public Property TriageTeam() As Boolean

    <DataMember()> Public Property CRMTeam() As Boolean

    ' Child Table Properties
    <DataMember()> Public Property IssueTeamMemberModels() As List(Of IssueTeamMemberModel)

#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        IssueTeam = Guid.NewGuid()
        IssueTeamDsc = ""
        TriageTeam = False
        CRMTeam = False
        Archive = False
        ' The list starts empty rather than Nothing, so AddIssueTeamMember can call Add on a new
        ' team without a null check.
        IssueTeamMemberModels = New List(Of IssueTeamMemberModel)
    End Sub

    ''' <summary>
    ''' Each call appends a new member with its own key, and nothing stops two members from holding
    ''' the same UserID.
    ''' </summary>
    Public Function AddIssueTeamMember() As IssueTeamMemberModel
        Dim _IssueTeamMemberModel As New IssueTeamMemberModel

        ' The team's current key is copied by value, so if IssueTeam changes later, existing
        ' members keep the old value.
        _IssueTeamMemberModel.IssueTeam = Me.IssueTeam

        Me.IssueTeamMemberModels.Add(_IssueTeamMemberModel)

        Return _IssueTeamMemberModel
    End Function
#End Region

End Class
