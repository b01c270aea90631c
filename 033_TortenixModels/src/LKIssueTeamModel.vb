' Holds one issue team row with its description and two Boolean flags; ID returns IssueTeam and
' Archive is stored directly.
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class LKIssueTeamModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Used in   LK Row Model
    ' to Return default Values
    Public Sub New()

    End Sub

#Region "Data Methods"

    Public Property IssueTeam As Guid
    Public Property IssueTeamDsc As String
    ''' <summary>
    ''' TriageTeam and CRMTeam are independent, so a team may have both, one or neither set.
    ''' </summary>
    Public Property TriageTeam As Boolean
    Public Property CRMTeam As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueTeam
        End Get
    End Property


End Class
