' Holds one piece of remission evidence linked to an activity, and returns SQLite statements that
' create its table, index it and register it for sync. It inherits ListBaseModel rather than the
' record-card base, so it overrides no description, table or key members. Its three nullable Guid
' properties map to nullable text columns, and each of those columns gets its own index. The other
' fields default to empty, zero or the current time in the constructor.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class RemissionEvidenceModel
    Inherits ListBaseModel

#Region "Fields"
    <DataMember> Public Property RemissionEvidence As Guid
    ''' <summary>
    ''' Defaults to Guid.Empty rather than Nothing, which fits its NOT NULL column.
    ''' </summary>
    <DataMember> Public Property ActivityID As Guid

    <DataMember> Public Property RemissionEvidenceDsc As String
    <DataMember> Public Property MediaType As String
    <DataMember> Public Property FileExtension As String
    <DataMember> Public Property LinkURL As String
    <DataMember> Public Property DateEvidenceProvided As Date
    ''' <summary>
    ''' A Byte, stored as tinyint; the constructor leaves it at 0.
    ''' </summary>
    <DataMember> Public Property ServiceTypeCategory As Byte
    ''' <summary>
    ''' The three optional links are Guid? so a row can carry any, all or none of them, matching
    ''' their nullable text columns.
    ''' </summary>
    <DataMember> Public Property TuitionApplicant As Guid?
    <DataMember> Public Property GroupMemberID As Guid?
    <DataMember> Public Property HireID As Guid?


#End Region

#Region "Inherited Properties"
#End Region


    ''' <summary>
    ''' The evidence key is a fresh Guid. The three optional links start as Nothing, and
    ''' DateEvidenceProvided starts as the local time of construction.
    ''' </summary>
    Public Sub New()
        RemissionEvidence = Guid.NewGuid
        ActivityID = Guid.Empty

        RemissionEvidenceDsc = ""
        MediaType = ""
        FileExtension = ""
        LinkURL = ""
        DateEvidenceProvided = Date.Now
        ServiceTypeCategory = 0
        TuitionApplicant = Nothing
        GroupMemberID = Nothing
        HireID = Nothing

    End Sub

    ''' <summary>
    ''' Returns six statements: the CREATE TABLE, three CREATE INDEX statements, then the
    ''' tblSyncTables delete and insert. With UseMasterDatabase True the indexes are named
    ''' tblRemissionEvidenceMaster_GroupMemberID, _HireID and _TuitionApplicant, so master and
    ''' non-master index names do not clash.
    ''' </summary>
    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblRemissionEvidence"
        If UseMasterDatabase Then TableName = TableName & "Master"


        GetCreateSQLite = New List(Of String)
        Dim ReturnString As New StringBuilder

        ReturnString.AppendLine("CREATE TABLE " & TableName & "(")
        ReturnString.AppendLine("  [RemissionEvidence] [text]  Not NULL Primary Key, ")
        ReturnString.AppendLine("  [ActivityID] [text]  Not NULL, ")
        ReturnString.AppendLine("  [RemissionEvidenceDsc] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [FileExtension] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [LinkURL] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [DateEvidenceProvided] [datetime]  Not NULL, ")
        ReturnString.AppendLine("  [ServiceTypeCategory] [tinyint]  Not NULL, ")
        ReturnString.AppendLine("  [TuitionApplicant] [text]  NULL, ")
        ReturnString.AppendLine("  [GroupMemberID] [text]  NULL, ")
        ReturnString.AppendLine("  [HireID] [text]  NULL, ")
        ReturnString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ReturnString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ReturnString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        GetCreateSQLite.Add(ReturnString.ToString)

        ' A new builder for each index keeps every statement as its own list entry; reusing the
        ' old builder would prepend the table script.
        ReturnString = New StringBuilder
        ReturnString.AppendLine("CREATE INDEX " & TableName & "_GroupMemberID On " & TableName & " (GroupMemberID)")
        GetCreateSQLite.Add(ReturnString.ToString)


        ReturnString = New StringBuilder
        ReturnString.AppendLine("CREATE INDEX " & TableName & "_HireID On " & TableName & " (HireID)")
        GetCreateSQLite.Add(ReturnString.ToString)


        ReturnString = New StringBuilder
        ReturnString.AppendLine("CREATE INDEX " & TableName & "_TuitionApplicant On " & TableName & " (TuitionApplicant)")
        GetCreateSQLite.Add(ReturnString.ToString)


        ' Registration comes last, after the table and its indexes exist.
        GetCreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        GetCreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    End Function
End Class
