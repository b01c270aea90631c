' Describes one item within an audition, with its text, its order within the audition and a set of
' flags for which details an entry must supply. The constructor fills every field so that no Not
' NULL column receives a null. GetCreateSQLite returns, in run order, the table, one index on
' Audition and this table's row in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text

Public Class AuditionItemModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    <DataMember()> Public Property AuditionItem As Guid
    <DataMember()> Public Property AuditionItemDsc As String
    <DataMember()> Public Property Audition As Guid
    <DataMember()> Public Property Position As Integer
    <DataMember()> Public Property AuditionItemInstructions As String
    <DataMember()> Public Property Mandatory As Boolean
    <DataMember()> Public Property RequestGenre As Boolean
    <DataMember()> Public Property RequestSubject As Boolean
    <DataMember()> Public Property RequestSubjectLearningDuration As Boolean
    <DataMember()> Public Property RequestExam As Boolean
    <DataMember()> Public Property RequestLearningAt As Boolean
    <DataMember()> Public Property RequestLearningAtMandatory As Boolean
    <DataMember()> Public Property RequestTeacherName As Boolean
    <DataMember()> Public Property RequestTeacherNameMandatory As Boolean
    <DataMember()> Public Property RequestTimeSlot As Boolean
    <DataMember()> Public Property Archive As Boolean

    Public Sub New()
        ' Strings start as empty text, not Nothing, and flags start as False, so a new item
        ' satisfies every Not NULL column before any field is set. Audition is Guid.Empty until
        ' the caller assigns a parent.
        AuditionItem = Guid.NewGuid
        AuditionItemDsc = ""
        Audition = Guid.Empty
        Position = 0
        AuditionItemInstructions = ""
        Mandatory = False
        RequestGenre = False
        RequestSubject = False
        RequestSubjectLearningDuration = False
        RequestExam = False
        RequestLearningAt = False
        RequestLearningAtMandatory = False
        RequestTeacherName = False
        RequestTeacherNameMandatory = False
        RequestTimeSlot = False
        Archive = False

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblAuditionItem"
        ' True yields tblAuditionItemMaster, and the index and the sync statements below use that
        ' same name.
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnSQL As New List(Of String)
        Dim sb As New StringBuilder
        ' SQLite decides column affinity from the declared type name. Under that rule nvarchar
        ' maps to TEXT, int to INTEGER, and bit, boolean and datetime to NUMERIC, so the flags are
        ' stored as the numbers 0 and 1.
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [AuditionItem] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [AuditionItemDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Audition] [text]  Not NULL, ")
        ' Position is stored as an integer, which lets the items of one audition be ordered by
        ' number. A new item starts at 0 until the caller assigns its place.
        sb.AppendLine("  [Position] [int]  Not NULL, ")
        sb.AppendLine("  [AuditionItemInstructions] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Mandatory] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestGenre] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestSubject] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestSubjectLearningDuration] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestExam] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestLearningAt] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestLearningAtMandatory] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestTeacherName] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestTeacherNameMandatory] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestTimeSlot] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnSQL.Add(sb.ToString)
        sb = New StringBuilder
        ' This table gets only an index on Audition, which serves lookups of all items belonging
        ' to one audition.
        sb.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
        ReturnSQL.Add(sb.ToString)
        ' This pair removes, then re-adds, the table's tblSyncTables row, so rerunning the list
        ' never leaves a duplicate entry.
        ReturnSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnSQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
        Return ReturnSQL
    End Function
End Class
