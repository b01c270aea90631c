' Describes one dated stage belonging to a campaign, linked by the Campaign Guid rather than by an
' object reference. GetCreateSQLite returns three things in run order: the table creation, an
' index on Campaign for finding a campaign's stages, and the tblSyncTables registration.
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Metadata
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class CampaignStageModel
    Inherits ListBaseModel

    <DataMember>
    Public Property CampaignStage As Guid

    <DataMember>
    Public Property CampaignStageDsc As String

    <DataMember>
    Public Property Campaign As Guid

    <DataMember>
    Public Property CampaignStageDate As Date

    <DataMember>
    Public Property Archive As Boolean

    Public Sub New()
        MyBase.New()
        CampaignStage = Guid.NewGuid()
        CampaignStageDsc = ""
        ' Stays Guid.Empty until a parent assigns it, as CampaignModel.AddCampaignStage does.
        ' Because the column is NOT NULL, an unlinked stage still stores a value here.
        Campaign = Guid.Empty
        ' Defaults to the local date and time when the object is constructed, not when it is
        ' saved.
        CampaignStageDate = Date.Now
        Archive = False
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim ThisTable As String = "tblCampaignStage"
        If UseMasterDatabase Then
            ThisTable = ThisTable & "Master"
        End If
        Dim ret As New List(Of String)

        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE " & ThisTable & "(")
        SQL.AppendLine("  [CampaignStage] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [CampaignStageDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Campaign] [text]  Not NULL, ")
        SQL.AppendLine("  [CampaignStageDate] [datetime]  Not NULL, ")
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        ' With the Master suffix this produces the index tblCampaignStageMaster_Campaign on
        ' tblCampaignStageMaster.
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_Campaign On " & ThisTable & " (Campaign)")
        ret.Add(SQL.ToString)

        ret.Add("delete from tblSyncTables where TableName='" + ThisTable + "'")
        ret.Add("Insert into tblSyncTables values ('" + ThisTable + "',1)")

        Return ret
    End Function

End Class
