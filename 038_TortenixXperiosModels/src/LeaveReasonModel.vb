' Represents a leave reason record: a Guid key, a description and seven Boolean ApplyTo flags,
' each defaulting to False and each mirrored by a NOT NULL bit column. Overrides hand the
' description, tblLeaveReason and the key to the record-card base. GetCreateSQLite builds the
' table schema and its tblSyncTables registration for either the normal or the Master table name.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class LeaveReasonModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property LeaveReason As Guid = Guid.NewGuid
    <DataMember()>
     Public Property LeaveReasonDsc As String = ""
    ''' <summary>
    ''' The ApplyTo flags are independent, and nothing here stops all or none of them being set.
    ''' </summary>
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
        Return LeaveReasonDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
    Get
            Return "tblLeaveReason"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
        Return LeaveReason
        End Get
    End Property

    Public Sub New()
        ' Archive belongs to the base class and is set False for every new reason.
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblLeaveReason"

        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [LeaveReason] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LeaveReasonDsc] [nvarchar]  Not NULL, ")
        ' The flag columns follow the property order, and a new ApplyTo property needs a matching
        ' line here for the table to have a column for it.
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
        ' The trailing 1 fills the second column of the registration row, the same value used by
        ' every model here except LeaveRequestInfoModel.
        asSql.Add("Insert into tblSyncTables values ('" & sTableName & "',1)")

        GetCreateSQLite = asSql
    End Function

End Class
