' Holds one teacher pay claim record as serializable properties and builds the SQLite commands
' that create its table. GetCreateSQLite returns an ordered list: the CREATE TABLE statement
' first, then eight CREATE INDEX statements that need the table to exist, then a delete and an
' insert that leave exactly one tblSyncTables row naming the table. The property defaults give
' each new instance its own key and the local creation time for both non-nullable dates. The
' columns mirror the properties, plus RecordDeleted, ModifiedDateTime and LastSyncDateTime.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaimModel
    Inherits ListBaseModel
    ''' <summary>
    ''' NewGuid runs once per instance, so each new claim gets a distinct key, which is stored in
    ''' the text primary key column.
    ''' </summary>
    <DataMember> Public Property TeacherPayClaim As System.Guid = System.Guid.NewGuid()
    <DataMember> Public Property SourceType As Byte = 0
    <DataMember> Public Property SourceID As System.Guid = System.Guid.Empty
    <DataMember> Public Property SessionNo As Integer = 0
    <DataMember> Public Property Subject As String = ""
    ''' <summary>
    ''' DateTime.Now is read when the object is constructed, so StartDateTime and PayClaimDate
    ''' default to the local creation time, not the time the record is saved.
    ''' </summary>
    <DataMember> Public Property StartDateTime As DateTime = DateTime.Now
    ''' <summary>
    ''' The nullable properties here map to the columns declared NULL; the non-nullable Guids
    ''' default to Guid.Empty and map to Not NULL columns.
    ''' </summary>
    <DataMember> Public Property TaskResult As System.Guid? = Nothing
    <DataMember> Public Property TeacherID As System.Guid = System.Guid.Empty
    <DataMember> Public Property PayClaimDate As DateTime = DateTime.Now
    <DataMember> Public Property PayClaimProcessed As DateTime? = Nothing
    <DataMember> Public Property TeacherContract As System.Guid? = Nothing
    ''' <summary>
    ''' Defaults to the ad hoc code "A"; PaymentTypeEnum defines only the single-letter codes "A"
    ''' and "C".
    ''' </summary>
    <DataMember> Public Property PaymentType As String = Models.TeacherPayClaimModel.PaymentTypeEnum.AdhocPayment
    <DataMember> Public Property TravelDistance As Single = 0
    <DataMember> Public Property PayAmount As Decimal = 0
    <DataMember> Public Property TravelAmount As Decimal = 0
    <DataMember> Public Property BackPay As Boolean = False
    <DataMember> Public Property PayScale As System.Guid? = Nothing
    <DataMember> Public Property PayScalePoint As Byte = 0
    <DataMember> Public Property Duration As Integer = 0
    <DataMember> Public Property ActivityPlanYear As System.Guid? = Nothing
    <DataMember> Public Property DiaryID As System.Guid? = Nothing
    <DataMember> Public Property Income As Decimal = 0

    ''' <summary>
    ''' Description attributes give display text for each source kind; the values 0 to 2 fit in the
    ''' Byte SourceType and its tinyint column.
    ''' </summary>
    Public Enum SourceTypeEnum
        <Description("Diary Entry")> DiaryEntry = 0
        <Description("Payment")> Payment = 1
        <Description("Adjustment")> Adjustment = 2
    End Enum

    ''' <summary>
    ''' A class of string constants rather than an Enum, so PaymentType holds the letter itself, and
    ''' that letter goes into an nvarchar column.
    ''' </summary>
    Public Class PaymentTypeEnum
        Public Const AdhocPayment = "A"
        Public Const Contract = "C"
    End Class

    ''' <summary>
    ''' Shared and Shadows, so the version that runs depends on the class name the call is written
    ''' against, not on an instance. With UseMasterDatabase True every name gets the suffix, e.g.
    ''' tblTeacherPayClaimMaster and the index tblTeacherPayClaimMaster_TeacherID.
    ''' </summary>
    Public Shared Shadows Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTeacherPayClaim"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim TheseCommands As New List(Of String)
        Dim sb As New StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherPayClaim] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [SourceType] [tinyint]  Not NULL, ")
        sb.AppendLine("  [SourceID] [text]  Not NULL, ")
        sb.AppendLine("  [SessionNo] [int]  Not NULL, ")
        sb.AppendLine("  [Subject] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [StartDateTime] [datetime]  Not NULL, ")
        sb.AppendLine("  [TaskResult] [text]  NULL, ")
        sb.AppendLine("  [TeacherID] [text]  Not NULL, ")
        sb.AppendLine("  [PayClaimDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [PayClaimProcessed] [datetime]  NULL, ")
        sb.AppendLine("  [TeacherContract] [text]  NULL, ")
        sb.AppendLine("  [PaymentType] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [TravelDistance] [real]  Not NULL, ")
        sb.AppendLine("  [PayAmount] [money]  Not NULL, ")
        sb.AppendLine("  [TravelAmount] [money]  Not NULL, ")
        sb.AppendLine("  [BackPay] [bit]  Not NULL, ")
        sb.AppendLine("  [PayScale] [text]  NULL, ")
        sb.AppendLine("  [PayScalePoint] [tinyint]  Not NULL, ")
        sb.AppendLine("  [Duration] [smallint]  Not NULL, ")
        sb.AppendLine("  [ActivityPlanYear] [text]  NULL, ")
        sb.AppendLine("  [DiaryID] [text]  NULL, ")
        sb.AppendLine("  [Income] [money]  Not NULL, ")
        ' These three columns have no matching property in this class; the other create scripts in
        ' this document declare the same trailing columns.
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        TheseCommands.Add(sb.ToString)
        ' A fresh StringBuilder for each statement keeps every index as its own list entry, so the
        ' commands can run one at a time in order after the table exists.
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanYear On " & TableName & " (ActivityPlanYear)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_DiaryID On " & TableName & " (DiaryID)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_PayScale On " & TableName & " (PayScale)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TaskResult On " & TableName & " (TaskResult)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherContract On " & TableName & " (TeacherContract)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_PayClaimProcessed On " & TableName & " (PayClaimProcessed)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        ' Composite index for lookups that filter on a teacher and the processed date together.
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherIDPayClaimProcessed On " & TableName & " (TeacherID,PayClaimProcessed)")
        TheseCommands.Add(sb.ToString)

        ' Deleting before inserting means rerunning the script leaves one registration row rather
        ' than duplicates; this table registers with the value 2.
        TheseCommands.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        TheseCommands.Add("Insert into tblSyncTables values ('" & TableName & "',2)")
        Return TheseCommands
    End Function

End Class
