' Models a leave request info record with a Guid key, a short description, a full text and the
' same seven ApplyTo flags as the leave reason model, passing the description, table name and key
' to the record-card base. GetCreateSQLite returns the SQLite CREATE TABLE for tblLeaveRequestInfo
' or tblLeaveRequestInfoMaster, followed by a delete and an insert that re-register that name in
' tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class LeaveRequestInfoModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property LeaveRequestInfoID As Guid = Guid.NewGuid
    <DataMember()>
     Public Property LeaveRequestInfoDsc As String = ""
    <DataMember()>
     Public Property LeaveRequestInfoFull As String = ""
    <DataMember()>
     Public Property ApplyToTuition As Boolean = False
    <DataMember()>
     Public Property ApplyToGroupMemberships As Boolean = False
    <DataMember()>
     Public Property ApplyToHires As Boolean = False
    <DataMember()>
     Public Property ApplyToEvents As Boolean = False
    <DataMember()>
     Public Property ApplyToAuditions As Boolean = False
    <DataMember()>
     Public Property ApplyToExams As Boolean = False
    <DataMember()>
     Public Property ApplyToStudies As Boolean = False

    Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
        Return LeaveRequestInfoDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
    Get
            Return "tblLeaveRequestInfo"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
        Return LeaveRequestInfoID
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblLeaveRequestInfo"

        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [LeaveRequestInfoID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LeaveRequestInfoDsc] [nvarchar]  Not NULL, ")
        ' Both text columns are NOT NULL, which the empty-string defaults satisfy for a new
        ' instance.
        sb.AppendLine("  [LeaveRequestInfoFull] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ApplyToTuition] [bit]  Not NULL, ")
        sb.AppendLine("  [ApplyToGroupMemberships] [bit]  Not NULL, ")
        sb.AppendLine("  [ApplyToHires] [bit]  Not NULL, ")
        sb.AppendLine("  [ApplyToEvents] [bit]  Not NULL, ")
        sb.AppendLine("  [ApplyToAuditions] [bit]  Not NULL, ")
        sb.AppendLine("  [ApplyToExams] [bit]  Not NULL, ")
        sb.AppendLine("  [ApplyToStudies] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        asSql.Add(sb.ToString)
        asSql.Add("delete from tblSyncTables where TableName='" & sTableName & "'")
        ' This registration writes 2 rather than the 1 written by the other models in this
        ' document.
        asSql.Add("Insert into tblSyncTables values ('" & sTableName & "',2)")

        GetCreateSQLite = asSql
    End Function

End Class
