' Describes a campaign record that owns an in-memory list of CampaignStageModel children.
' AddCampaignStage adds a stage by linking it to this campaign's key and appending it, so the list
' must already exist, and the constructor creates it. GetCreateSQLite builds only the campaign's
' own columns. The stages have no column here; they are stored in tblCampaignStage and joined by
' the Campaign value.
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Metadata
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class CampaignModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property Campaign As Guid

    <DataMember>
    Public Property CampaignDsc As String

    <DataMember>
    Public Property CampaignStageModels As List(Of CampaignStageModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return CampaignDsc
        End Get
    End Property


    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblCampaign"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Campaign
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Campaign = Guid.NewGuid()
        CampaignDsc = ""
        Archive = False
        ' Created empty so that AddCampaignStage can append without a null check.
        CampaignStageModels = New List(Of CampaignStageModel)
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim ThisTable As String = "tblCampaign"
        If UseMasterDatabase Then
            ThisTable = ThisTable & "Master"
        End If
        Dim ret As New List(Of String)

        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE " & ThisTable & "(")
        SQL.AppendLine("  [Campaign] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [CampaignDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(SQL.ToString)

        ret.Add("delete from tblSyncTables where TableName='" + ThisTable + "'")
        ret.Add("Insert into tblSyncTables values ('" + ThisTable + "',1)")

        Return ret
    End Function

    ''' <summary>
    ''' Copies Campaign into the stage before adding it. Guid is a value type, so changing Campaign
    ''' later does not update stages that were already added.
    ''' </summary>
    Public Function AddCampaignStage() As CampaignStageModel
        Dim ret As New CampaignStageModel
        ret.Campaign = Campaign
        CampaignStageModels.Add(ret)
        Return ret
    End Function


End Class
