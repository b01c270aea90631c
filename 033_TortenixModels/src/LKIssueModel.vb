' Holds one issue row as plain auto-properties and exposes it through ILKRowBaseModel, answering
' ID from IssueID and storing Archive directly. Guid keys and description text sit side by side,
' and nothing here keeps them consistent.
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class LKIssueModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    'Used in   LK Row Model
    ' to Return default Values
    Public Sub New()

    End Sub

#Region "Data Methods"

    ''' <summary>
    ''' IssueID is the value that ID returns, so changing it changes the row's identity as seen
    ''' through ILKRowBaseModel.
    ''' </summary>
    Public Property IssueID As Guid

    Public Property IssueSummary As String
    Public Property IssueNo As Integer

    ''' <summary>
    ''' Nullable Guids such as this one can hold Nothing, whereas IssueSeverity and IssueArea read
    ''' as Guid.Empty when unset.
    ''' </summary>
    Public Property CustomerID As Guid?

    Public Property IssueDateTime As Date
    Public Property LastUpdateDateTime As Date


    Public Property IssueStatus As String
    Public Property IssueSeverity As Guid

    Public Property IssueClassification As Guid?
    Public Property IssueTeam As Guid?
    Public Property RaisedByZendevioID As Guid?
    Public Property RaisedByName As String

    Public Property IssueArea As Guid

    Public Property ResolvedDate As Date?


    Public Property AllocatedToZendevioID As Guid?

    Public Property Rating As Byte

    Public Property IssueSeverityDsc As String
    Public Property IssueSeverityImportance As Byte
    Public Property IssueAreaDsc As String
    Public Property IssueClassificationDsc As String
    Public Property IssueTeamDsc As String
    Public Property CustomerName As String
    Public Property AllocatedToName As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueID
        End Get
    End Property
End Class
