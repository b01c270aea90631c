Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' One grade of an exam board, stored in tblExamBoardGrade. ExamBoard links it to its board and
''' is Guid.Empty until set. ExamBoardModel.AddExamBoardGrade sets it.
''' </summary>
Public Class ExamBoardGradeModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Unique ExamBoardGrade field.<br></br>
    ''' This field is mapped to the table tblExamBoardGrade.
    ''' </summary>
    ''' <value>This property Unique ExamBoardGrade field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardGrade.ExamBoardGrade and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoardGrade As Guid = Guid.NewGuid

    ''' <summary>
    ''' ExamBoardGradeDsc field.<br></br>
    ''' This field is mapped to the table tblExamBoardGrade.
    ''' </summary>
    ''' <value>This property ExamBoardGradeDsc field. is a String. </value>
    ''' <remarks>This property maps to the field tblExamBoardGrade.ExamBoardGradeDsc and is a Object type of System.String. </remarks>
    <DataMember()> Public Property ExamBoardGradeDsc As String = ""

    ''' <summary>
    ''' ExamBoard field.<br></br>
    ''' This field is mapped to the table tblExamBoardGrade.
    ''' </summary>
    ''' <value>This property ExamBoard field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardGrade.ExamBoard and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoard As Guid = Guid.Empty

    ''' <summary>
    ''' Archive field.<br></br>
    ''' This field is mapped to the table tblExamBoardGrade.
    ''' </summary>
    ''' <value>This property Archive field. is a Boolean. </value>
    ''' <remarks>This property maps to the field tblExamBoardGrade.Archive and is a Object type of System.Boolean. </remarks>
    <DataMember()> Public Property Archive As Boolean = False

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns create-table, index and sync-registration statements, in that order.
    ''' UseMasterDatabase appends "Master" to every name, e.g. "tblExamBoardGradeMaster". CREATE
    ''' TABLE has no IF NOT EXISTS, so the table must not exist yet.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim FileTable As String = "tblExamBoardGrade"
        If UseMasterDatabase = True Then
            FileTable &= "Master"
        End If
        Dim oList As New List(Of String)
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & FileTable & "(")
        sSQL.AppendLine("  [ExamBoardGrade] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [ExamBoardGradeDsc] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        ' The index name includes the table name because SQLite index names must be unique
        ' across the database. This lets the local and Master indexes coexist.
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamBoard On " & FileTable & " (ExamBoard)")
        oList.Add(sSQL.ToString)
        ' Delete then insert keeps a single tblSyncTables row for this table on a rerun. The
        ' insert is positional, so column order in tblSyncTables matters.
        oList.Add("delete from tblSyncTables where TableName='" & FileTable & "'")
        oList.Add("Insert into tblSyncTables values ('" & FileTable & "',1)")
        Return oList
    End Function
End Class
