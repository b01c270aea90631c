' Holds a pupil's membership of a study, adding audition, offer, acceptance and predecessor links
' to what it inherits, and builds the SQLite script for tblStudyMember or its Master copy.
' GetCreateSQLite returns an ordered list: the table, its indexes, then a delete and insert that
' leave a single tblSyncTables row naming the table. The table also has columns such as Study,
' PupilID, Debtor, Status and Tags that this class does not declare. StatusEnum supplies
' single-letter codes, and the flags without DataMember track on-demand loading of the long text
' fields.
Imports System.Runtime.Serialization

Public Class StudyMemberModel
    Inherits Models.PupilActivityModel

#Region " Standard Properties "

    ''' <summary>
    ''' Only StudyMember gets a new Guid on construction. The optional links start as Nothing and
    ''' map to NULL columns, so a Nothing AuditionApplicant is stored as NULL rather than as an
    ''' empty Guid.
    ''' </summary>
    <DataMember()> Public Property StudyMember As Guid = Guid.NewGuid
    <DataMember()> Public Property AuditionApplicant As Guid? = Nothing
    ''' <summary>
    ''' Notes and OfferInfo default to empty strings, which matches their Not NULL nvarchar columns.
    ''' </summary>
    <DataMember()> Public Property Notes As String = ""
    <DataMember()> Public Property AcceptDate As Date? = Nothing
    <DataMember()> Public Property OfferInfo As String = ""
    ' Load state of the long text fields that the V5 record cards read on demand: _Read once
    ' loaded, _Reading while a load runs, _Modified once edited. Client-side only.
    Public Property OfferInfo_Modified As Boolean = False
    ''' <summary>
    ''' None of these six flags has a column in the create script below.
    ''' </summary>
    Public Property OfferInfo_Read As Boolean = False
    Public Property OfferInfo_Reading As Boolean = False
    Public Property ChangeRequestInfo_Modified As Boolean = False
    Public Property ChangeRequestInfo_Read As Boolean = False
    Public Property ChangeRequestInfo_Reading As Boolean = False
    ''' <summary>
    ''' Points to another StudyMember row; the PreviousStudyMember index lets lookups by that key
    ''' avoid a full table scan.
    ''' </summary>
    <DataMember()> Public Property PreviousStudyMember As Guid? = Nothing

    ''' <summary>
    ''' Plain String constants rather than an Enum, so the codes compare directly with String
    ''' fields; the nested class holds no state. Each code is one letter, e.g. a declined offer is
    ''' D.
    ''' </summary>
    Public Class StatusEnum
        Public Const Active As String = "A"
        Public Const Cancelled As String = "C"
        Public Const OfferDeclined As String = "D"
        Public Const Evaluating As String = "E"
        Public Const ModificationRequested As String = "M"
        Public Const OfferPlaced As String = "O"
        Public Const ProgressedToNextStudy As String = "P"
        Public Const RequestedCancellation As String = "R"
    End Class

#End Region

    ''' <summary>
    ''' Returns the statements without running them; the CREATE TABLE must run first because every
    ''' index refers to the table. With UseMasterDatabase True, the names become
    ''' tblStudyMemberMaster and, e.g., tblStudyMemberMaster_Debtor.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblStudyMember"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnList As New List(Of String)
        Dim strSQL As New Text.StringBuilder
        strSQL.AppendLine("CREATE TABLE " & TableName & "(")
        strSQL.AppendLine("  [StudyMember] [text]  Not NULL Primary Key, ")
        strSQL.AppendLine("  [Study] [text]  Not NULL, ")
        strSQL.AppendLine("  [PupilID] [text]  NULL, ")
        strSQL.AppendLine("  [Debtor] [text]  NULL, ")
        strSQL.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [AuditionApplicant] [text]  NULL, ")
        strSQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
        strSQL.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [LeaveReason] [text]  NULL, ")
        strSQL.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [FinishDate] [datetime]  NULL, ")
        strSQL.AppendLine("  [VATCode] [text]  Not NULL, ")
        strSQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        strSQL.AppendLine("  [OfferDate] [datetime]  NULL, ")
        strSQL.AppendLine("  [InviteDate] [datetime]  NULL, ")
        strSQL.AppendLine("  [AcceptDate] [datetime]  NULL, ")
        strSQL.AppendLine("  [OfferInfo] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
        strSQL.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [PreviousStudyMember] [text]  NULL, ")
        strSQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_PreviousStudyMember On " & TableName & " (PreviousStudyMember)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Study On " & TableName & " (Study)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        ' Composite index on InvoiceTransID then Study, which serves queries that filter on both
        ' columns together or on InvoiceTransID alone.
        strSQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransIDStudy On " & TableName & " (InvoiceTransID,Study)")
        ReturnList.Add(strSQL.ToString)

        ' The same delete-then-insert pair as the item table, with the same second value, 3.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        Return ReturnList
    End Function


End Class
