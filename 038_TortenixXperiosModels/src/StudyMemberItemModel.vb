' Describes one priced line under a study member, with optional bursary, activity plan, remission
' and subsidy links, and builds the SQLite script for its local table. Each DataMember property
' has a matching column. GetCreateSQLite returns its statements in the order they must run: the
' table first, then one index per link column, then the pair that registers the table in
' tblSyncTables. Passing True targets a parallel table with a Master suffix, so both copies can
' exist side by side in one database.
Imports System.Runtime.Serialization

Public Class StudyMemberItemModel
    Inherits Core.ListBaseModel

#Region " Standard Properties "

    ''' <summary>
    ''' Only the row key gets a fresh Guid on construction. The parent StudyMember and StudyItem
    ''' stay Guid.Empty until assigned, and their Not NULL columns accept that value, so the schema
    ''' does not reject an unassigned parent.
    ''' </summary>
    <DataMember()> Public Property StudyMemberItem As Guid = Guid.NewGuid
    <DataMember()> Public Property StudyMember As Guid = Guid.Empty
    <DataMember()> Public Property StudyItem As Guid = Guid.Empty
    <DataMember()> Public Property Narrative As String = ""
    <DataMember()> Public Property Cost As Decimal = 0
    ''' <summary>
    ''' Nullable links map to the NULL columns below, so a Nothing Bursary1 is stored as NULL. Each
    ''' bursary's amount is a separate Not NULL money column that defaults to 0, even when the
    ''' bursary itself is absent.
    ''' </summary>
    <DataMember()> Public Property Bursary1 As Guid? = Nothing
    <DataMember()> Public Property Bursary2 As Guid? = Nothing
    <DataMember()> Public Property Bursary1Amt As Decimal = 0
    <DataMember()> Public Property Bursary2Amt As Decimal = 0
    <DataMember()> Public Property ActivityPlan As Guid? = Nothing
    <DataMember()> Public Property Remission As Guid? = Nothing
    <DataMember()> Public Property Subsidy As Guid? = Nothing
    <DataMember()> Public Property DiscountDsc As String = ""

    <DataMember()> Public Property Discount As Decimal = 0

#End Region

    ''' <summary>
    ''' Only builds the statements; the caller runs them in list order, because every index refers
    ''' to the table. With UseMasterDatabase True, TableName becomes tblStudyMemberItemMaster and
    ''' each index name takes the same prefix, e.g. tblStudyMemberItemMaster_Bursary1.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblStudyMemberItem"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnList As New List(Of String)
        Dim strSQL As New Text.StringBuilder
        strSQL.AppendLine("CREATE TABLE " & TableName & "(")
        strSQL.AppendLine("  [StudyMemberItem] [text]  Not NULL Primary Key, ")
        strSQL.AppendLine("  [StudyMember] [text]  Not NULL, ")
        strSQL.AppendLine("  [StudyItem] [text]  Not NULL, ")
        strSQL.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [Cost] [money]  Not NULL, ")
        strSQL.AppendLine("  [Bursary1] [text]  NULL, ")
        strSQL.AppendLine("  [Bursary2] [text]  NULL, ")
        strSQL.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
        strSQL.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
        strSQL.AppendLine("  [ActivityPlan] [text]  NULL, ")
        strSQL.AppendLine("  [Remission] [text]  NULL, ")
        strSQL.AppendLine("  [Subsidy] [text]  NULL, ")
        strSQL.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [Discount] [money]  Not NULL, ")
        ' RecordDeleted and the two timestamp columns have no property declared in this class.
        strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_StudyItem On " & TableName & " (StudyItem)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_StudyMember On " & TableName & " (StudyMember)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Subsidy On " & TableName & " (Subsidy)")
        ReturnList.Add(strSQL.ToString)

        ' Deleting before inserting leaves a single registration row for this table name, so
        ' running the pair again does not add a duplicate.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        Return ReturnList
    End Function

End Class
