Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' One pupil's exam result. Only ExamCode, DatePassed, LevelAchieved and Notes are required
''' besides the keys. Every link to a board, grade, subject, teacher or applicant is optional.
''' Nothing here checks that ExamBoardGrade or ExamBoardSubject belongs to ExamBoard.
''' </summary>
Public Class ExamRecordModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Unique ExamRecord field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property Unique ExamRecord field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.ExamRecord and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamRecord As Guid = Guid.NewGuid

    ''' <summary>
    ''' PupilID field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property PupilID field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.PupilID and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property PupilID As Guid = Guid.Empty

    ''' <summary>
    ''' Exam Code<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property Exam Code is a String. </value>
    ''' <remarks>This property maps to the field tblExamRecord.ExamCode and is a Object type of System.String. </remarks>
    <DataMember()> Public Property ExamCode As String = ""

    ''' <summary>
    ''' Defaults to local time when the model is constructed, so a new record carries the
    ''' current date and time unless set. The column is NOT NULL.
    ''' </summary>
    <DataMember()> Public Property DatePassed As DateTime = Now

    ''' <summary>
    ''' TuitionApplicant field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property TuitionApplicant field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.TuitionApplicant and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property TuitionApplicant As Guid?

    ''' <summary>
    ''' GroupMemberID field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property GroupMemberID field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.GroupMemberID and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property GroupMemberID As Guid?

    ''' <summary>
    ''' ExamSessionApplicant field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property ExamSessionApplicant field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.ExamSessionApplicant and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamSessionApplicant As Guid?

    ''' <summary>
    ''' Nullable Guids map to NULL columns. Leaving them as Nothing means no link rather than an
    ''' empty Guid.
    ''' </summary>
    <DataMember()> Public Property ExamBoard As Guid?
    <DataMember()> Public Property ExamBoardGrade As Guid?
    <DataMember()> Public Property ExamBoardSubject As Guid?


    ''' <summary>
    ''' LevelAchieved field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property LevelAchieved field. is a String. </value>
    ''' <remarks>This property maps to the field tblExamRecord.LevelAchieved and is a Object type of System.String. </remarks>
    <DataMember()> Public Property LevelAchieved As String = ""

    ''' <summary>
    ''' TeacherID field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property TeacherID field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.TeacherID and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property TeacherID As Guid?

    ''' <summary>
    ''' Activity field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property Activity field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamRecord.Activity and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property Activity As Guid?

    ''' <summary>
    ''' Independent of ExamBoardSubject; both can be set, or either left empty.
    ''' </summary>
    <DataMember()> Public Property Subject As Guid?

    ''' <summary>
    ''' Notes field.<br></br>
    ''' This field is mapped to the table tblExamRecord.
    ''' </summary>
    ''' <value>This property Notes field. is a String. </value>
    ''' <remarks>This property maps to the field tblExamRecord.Notes and is a Object type of System.String. </remarks>
    <DataMember()> Public Property Notes As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns 12 statements in order: the table, nine indexes, then the sync registration.
    ''' PupilID and every optional link column are indexed; ExamCode and DatePassed are not.
    ''' "Master" is appended to every name when UseMasterDatabase is set.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim FileTable As String = "tblExamRecord"
        If UseMasterDatabase = True Then
            FileTable &= "Master"
        End If
        Dim oList As New List(Of String)
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & FileTable & "(")
        sSQL.AppendLine("  [ExamRecord] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [PupilID] [text]  Not NULL, ")
        sSQL.AppendLine("  [ExamCode] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [DatePassed] [datetime]  Not NULL, ")
        sSQL.AppendLine("  [TuitionApplicant] [text]  NULL, ")
        sSQL.AppendLine("  [GroupMemberID] [text]  NULL, ")
        sSQL.AppendLine("  [ExamSessionApplicant] [text]  NULL, ")
        sSQL.AppendLine("  [ExamBoard] [text]  NULL, ")
        sSQL.AppendLine("  [ExamBoardGrade] [text]  NULL, ")
        sSQL.AppendLine("  [ExamBoardSubject] [text]  NULL, ")
        ' LevelAchieved and Notes are NOT NULL, which is why their properties default to ""
        ' rather than Nothing.
        sSQL.AppendLine("  [LevelAchieved] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [TeacherID] [text]  NULL, ")
        sSQL.AppendLine("  [Activity] [text]  NULL, ")
        sSQL.AppendLine("  [Subject] [text]  NULL, ")
        sSQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        ' Index names carry the table name so local and Master indexes can share one SQLite
        ' database.
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_Activity On " & FileTable & " (Activity)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamBoard On " & FileTable & " (ExamBoard)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamBoardGrade On " & FileTable & " (ExamBoardGrade)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamSessionApplicant On " & FileTable & " (ExamSessionApplicant)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamBoardSubject On " & FileTable & " (ExamBoardSubject)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_GroupMemberID On " & FileTable & " (GroupMemberID)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_PupilID On " & FileTable & " (PupilID)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_Subject On " & FileTable & " (Subject)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_TeacherID On " & FileTable & " (TeacherID)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_TuitionApplicant On " & FileTable & " (TuitionApplicant)")
        oList.Add(sSQL.ToString)
        ' Delete then insert keeps a single tblSyncTables row for this table on a rerun.
        oList.Add("delete from tblSyncTables where TableName='" & FileTable & "'")
        ' Registers with 2, where the exam board tables register with 1.
        oList.Add("Insert into tblSyncTables values ('" & FileTable & "',2)")
        Return oList
    End Function
End Class
