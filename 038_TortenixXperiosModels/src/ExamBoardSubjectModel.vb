Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Links one exam board to one subject. The key is the link's own Guid, and there is no unique
''' index on ExamBoard plus Subject. The same pair can therefore be stored more than once.
''' Unlike grades and centres, this table has no Archive column.
''' </summary>
Public Class ExamBoardSubjectModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Unique Exam Board Subject Link<br></br>
    ''' This field is mapped to the table tblExamBoardSubject.
    ''' </summary>
    ''' <value>This property Unique Exam Board Subject Link is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardSubject.ExamBoardSubject and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoardSubject As Guid = Guid.NewGuid

    ''' <summary>
    ''' Exam Board<br></br>
    ''' This field is mapped to the table tblExamBoardSubject.
    ''' </summary>
    ''' <value>This property Exam Board is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardSubject.ExamBoard and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoard As Guid = Guid.Empty

    ''' <summary>
    ''' Exam Code<br></br>
    ''' This field is mapped to the table tblExamBoardSubject.
    ''' </summary>
    ''' <value>This property Exam Code is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardSubject.Subject and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property Subject As Guid = Guid.Empty

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns create-table, two index and sync-registration statements, in run order. "Master"
    ''' is appended to every name when UseMasterDatabase is set. CREATE TABLE has no IF NOT
    ''' EXISTS, so the table must not exist yet.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim FileTable As String = "tblExamBoardSubject"
        If UseMasterDatabase = True Then
            FileTable &= "Master"
        End If
        Dim oList As New List(Of String)
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & FileTable & "(")
        sSQL.AppendLine("  [ExamBoardSubject] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        sSQL.AppendLine("  [Subject] [text]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        ' Both sides of the link are indexed, so lookups by board and by subject each use an
        ' index.
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamBoard On " & FileTable & " (ExamBoard)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_Subject On " & FileTable & " (Subject)")
        oList.Add(sSQL.ToString)
        ' Delete then insert keeps one tblSyncTables row for this table on a rerun.
        oList.Add("delete from tblSyncTables where TableName='" & FileTable & "'")
        oList.Add("Insert into tblSyncTables values ('" & FileTable & "',1)")
        Return oList
    End Function
End Class
