Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' One exam entry of a pupil. DateOfExam, TimeOfExam and TeacherID may be null; PupilID and
''' ExamBoard may not.
''' </summary>
Public Class PupilExamModel
    Inherits ListBaseModel

    <DataMember()> Public Property PupilExam As Guid
    <DataMember()> Public Property ExamCode As String
    <DataMember()> Public Property RetakeNo As Integer
    <DataMember()> Public Property ExamFee As Decimal
    <DataMember()> Public Property AccompanistFee As Decimal
    <DataMember()> Public Property VenueFee As Decimal
    <DataMember()> Public Property DateOfExam As Nullable(Of Date)
    <DataMember()> Public Property TimeOfExam As Nullable(Of Date)
    <DataMember()> Public Property Length As Integer
    <DataMember()> Public Property Notes As String
    <DataMember()> Public Property Accepted As Boolean
    <DataMember()> Public Property LevelAchieved As String
    <DataMember()> Public Property LastLetter As Integer
    <DataMember()> Public Property PupilID As Guid
    <DataMember()> Public Property ExamBoard As Guid
    <DataMember()> Public Property TeacherID As Nullable(Of Guid)
    <DataMember()> Public Property Grade As String

    Public Sub New()
        PupilExam = Guid.NewGuid
        ExamCode = ""
        RetakeNo = 0
        ExamFee = 0D
        AccompanistFee = 0D
        VenueFee = 0D
        DateOfExam = Nothing
        TimeOfExam = Nothing
        Length = 0
        Notes = ""
        Accepted = False
        LevelAchieved = ""
        LastLetter = 0
        PupilID = Guid.Empty
        ExamBoard = Guid.Empty
        TeacherID = Nothing
        Grade = ""
    End Sub

    ''' <summary>
    ''' The local table that PupilExamProxy fills and reads: the columns of its insert, its
    ''' indexes, then the sync registration. With UseMasterDatabase the name becomes
    ''' "tblPupilExamMaster".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' The statements go to the proxy as text and a table name can't be a parameter, so the name
        ' comes only from these constants.
        Const LocalTableName As String = "tblPupilExam"
        Const MasterTableName As String = "tblPupilExamMaster"
        Dim TableName As String = If(UseMasterDatabase, MasterTableName, LocalTableName)

        Dim SQL As New List(Of String)
        Dim SB As New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [PupilExam] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [ExamCode] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [RetakeNo] [int]  Not NULL, ")
        SB.AppendLine("  [ExamFee] [money]  Not NULL, ")
        SB.AppendLine("  [AccompanistFee] [money]  Not NULL, ")
        SB.AppendLine("  [VenueFee] [money]  Not NULL, ")
        SB.AppendLine("  [DateOfExam] [datetime]  NULL, ")
        SB.AppendLine("  [TimeOfExam] [datetime]  NULL, ")
        SB.AppendLine("  [Length] [int]  Not NULL, ")
        SB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Accepted] [bit]  Not NULL, ")
        SB.AppendLine("  [LevelAchieved] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [LastLetter] [int]  Not NULL, ")
        SB.AppendLine("  [PupilID] [text]  Not NULL, ")
        SB.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        SB.AppendLine("  [TeacherID] [text]  NULL, ")
        SB.AppendLine("  [Grade] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQL.Add(SB.ToString)

        SQL.Add("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        SQL.Add("CREATE INDEX " & TableName & "_ExamBoard On " & TableName & " (ExamBoard)")
        SQL.Add("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")

        SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
        Return SQL
    End Function

End Class
