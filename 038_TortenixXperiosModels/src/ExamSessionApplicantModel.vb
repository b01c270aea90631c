' Describes one applicant's entry in an exam session as a serializable model and produces the
' SQLite statements that build its local table. The DataMember properties hold the
' applicant-specific values. GetCreateSQLite returns an ordered list: the CREATE TABLE statement
' first, then eighteen single-column indexes and one composite index, and last a
' delete-then-insert pair that registers the table in tblSyncTables. The indexes name the table,
' so the list has to run in order with the CREATE TABLE first.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ExamSessionApplicantModel
    Inherits PupilActivityModel

#Region "Properties"
    <DataMember>
    Public Property ExamSessionApplicant As Guid = Guid.NewGuid

    <DataMember>
    Public Property ExamTime As Date? = Nothing

    <DataMember>
    Public Property UnavailableDates As String = ""

    <DataMember>
    Public Property TeacherGivenPermission As Boolean = False

    <DataMember>
    Public Property ApplicantsTeacherName As String = ""

    <DataMember>
    Public Property ApplicantsTeacherEmail As String = ""

    <DataMember>
    Public Property PrerequisiteResult As Boolean = False

    <DataMember>
    Public Property PrerequisiteDate As String = ""

    <DataMember>
    Public Property Notes As String = ""

    <DataMember>
    Public Property ExamSessionGrade As Guid = Guid.Empty

    <DataMember>
    Public Property AccompanistRequired As Boolean = False

    <DataMember>
    Public Property AccompanistCost As Decimal = 0.0

    <DataMember>
    Public Property ExamSessionTimeSlot As Guid? = Nothing

    <DataMember>
    Public Property Narrative As String = ""

    <DataMember>
    Public Property CertificateRequired As Boolean = False

    <DataMember>
    Public Property CertificateCost As Decimal = 0.0

    ''' <summary>
    ''' A class of string constants rather than an Enum, so statuses compare as one-letter strings;
    ''' unlisted letters are not rejected by anything in this type.
    ''' </summary>
    Public Class StatusEnum
        Public Const Active As String = "A"
        Public Const Cancelled As String = "C"
        Public Const ModificationRequested As String = "M"
        Public Const RequestedCancellation As String = "R"
    End Class

#End Region

    ''' <summary>
    ''' Only builds SQL text and touches no connection. The flag selects the table name: with True
    ''' the name is "tblExamSessionApplicantMaster". Every index name and the tblSyncTables rows
    ''' reuse that name, so the master and plain copies never share an index name.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim r As New List(Of String)

        Dim x As New StringBuilder
        ' The column list is wider than this class's own properties: ExamSession, PupilID, Status
        ' and many others have no property declared here. SQLite accepts type names such as
        ' [money], [bit] and [nvarchar] and derives column affinity from them.
        x.AppendLine("CREATE TABLE " + TableName + "(")
        x.AppendLine("  [ExamSessionApplicant] [text]  Not NULL Primary Key, ")
        x.AppendLine("  [ExamSession] [text]  Not NULL, ")
        x.AppendLine("  [PupilID] [text]  NULL, ")
        x.AppendLine("  [Debtor] [text]  NULL, ")
        x.AppendLine("  [Booker] [text]  NULL, ")
        x.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        x.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        x.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
        x.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
        x.AppendLine("  [DiscountCodeID] [text]  NULL, ")
        x.AppendLine("  [Bursary1] [text]  NULL, ")
        x.AppendLine("  [Bursary2] [text]  NULL, ")
        x.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
        x.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
        x.AppendLine("  [InterestSource] [text]  NULL, ")
        x.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
        x.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        x.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
        x.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
        x.AppendLine("  [LeaveReason] [text]  NULL, ")
        x.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
        x.AppendLine("  [FinishDate] [datetime]  NULL, ")
        x.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
        x.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
        x.AppendLine("  [ExamTime] [datetime]  NULL, ")
        x.AppendLine("  [ExamCentre] [text]  NULL, ")
        x.AppendLine("  [UnavailableDates] [nvarchar]  Not NULL, ")
        x.AppendLine("  [TeacherGivenPermission] [bit]  Not NULL, ")
        x.AppendLine("  [ApplicantsTeacherName] [nvarchar]  Not NULL, ")
        x.AppendLine("  [ApplicantsTeacherEmail] [nvarchar]  Not NULL, ")
        x.AppendLine("  [PrerequisiteResult] [bit]  Not NULL, ")
        x.AppendLine("  [PrerequisiteDate] [nvarchar]  Not NULL, ")
        x.AppendLine("  [Subject] [text]  NULL, ")
        x.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        x.AppendLine("  [ExamSessionGrade] [text]  Not NULL, ")
        x.AppendLine("  [AccompanistRequired] [bit]  Not NULL, ")
        x.AppendLine("  [AccompanistCost] [money]  Not NULL, ")
        x.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        x.AppendLine("  [ExamSessionTimeSlot] [text]  NULL, ")
        x.AppendLine("  [Remission] [text]  NULL, ")
        x.AppendLine("  [Subsidy] [text]  NULL, ")
        x.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        x.AppendLine("  [Discount] [money]  Not NULL, ")
        x.AppendLine("  [VATCode] [text]  Not NULL, ")
        x.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        x.AppendLine("  [CertificateRequired] [bit]  Not NULL, ")
        x.AppendLine("  [CertificateCost] [money]  Not NULL, ")
        ' These last three columns also close the grade table's definition.
        x.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        x.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The closing parenthesis ends the statement, so the whole CREATE TABLE becomes a single
        ' list entry.
        x.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        r.Add(x.ToString)

        ' A new StringBuilder for each index keeps every list entry to exactly one statement.
        ' Appending to the old builder would merge it with the CREATE TABLE text.
        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Bursary1 On " + TableName + " (Bursary1)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Bursary2 On " + TableName + " (Bursary2)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Booker On " + TableName + " (Booker)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Debtor On " + TableName + " (Debtor)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_DiscountCodeID On " + TableName + " (DiscountCodeID)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_InvoiceTransID On " + TableName + " (InvoiceTransID)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_ExamCentre On " + TableName + " (ExamCentre)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_ExamSession On " + TableName + " (ExamSession)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_ExamSessionGrade On " + TableName + " (ExamSessionGrade)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_ExamSessionTimeSlot On " + TableName + " (ExamSessionTimeSlot)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_InterestSource On " + TableName + " (InterestSource)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_LeaveReason On " + TableName + " (LeaveReason)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_AdditionalInformationForm On " + TableName + " (AdditionalInformationForm)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_PupilID On " + TableName + " (PupilID)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Remission On " + TableName + " (Remission)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Subject On " + TableName + " (Subject)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_Subsidy On " + TableName + " (Subsidy)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_VATCode On " + TableName + " (VATCode)")
        r.Add(x.ToString)

        x = New StringBuilder()
        ' The composite index leads with InvoiceTransID, so it serves lookups on InvoiceTransID
        ' alone or on both columns together.
        x.AppendLine("CREATE INDEX " + TableName + "_InvoiceTransIDExamSession On " + TableName + " (InvoiceTransID,ExamSession)")
        r.Add(x.ToString)

        ' Deleting first means that running the list again still leaves just one row for this
        ' table name. The insert gives no column names, so tblSyncTables must have exactly two
        ' columns in that order.
        r.Add("delete from tblSyncTables where TableName='" + TableName + "'")
        ' Registers the table with 6 as the second value; the grade table passes 1 instead.
        r.Add("Insert into tblSyncTables values ('" + TableName + "',6)")
        Return r
    End Function

    ''' <summary>
    ''' Readies the record to be read again: nothing of it counts as changed any longer.
    ''' </summary>
    Public Sub Reset()
        SetInitialState()
    End Sub

End Class
