' Models a grade offered within an exam session, with its cost and accompanist option, and builds
' the SQLite schema for its table. GetCreateSQLite follows the same order as the applicant model:
' create the table, then index ExamBoardGrade and ExamSession, then delete and re-insert the
' table's row in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ExamSessionGradeModel
    Inherits ListBaseModel
#Region "Properties"
    <DataMember>
    Public Property ExamSessionGrade As Guid = Guid.NewGuid

    <DataMember>
    Public Property ExamSession As Guid = Guid.Empty

    <DataMember>
    Public Property ExamBoardGrade As Guid = Guid.Empty

    <DataMember>
    Public Property Cost As Decimal = 0

    <DataMember>
    Public Property OfferAccompanist As Boolean = False

    <DataMember>
    Public Property AccompanistCost As Decimal = 0.0

#End Region

    ''' <summary>
    ''' With UseMasterDatabase True the name becomes "tblExamSessionGradeMaster", and both index
    ''' names and the sync row use that name.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim r As New List(Of String)

        Dim x As New StringBuilder
        x.AppendLine("CREATE TABLE " + TableName + "(")
        x.AppendLine("  [ExamSessionGrade] [text]  Not NULL Primary Key, ")
        x.AppendLine("  [ExamSession] [text]  Not NULL, ")
        x.AppendLine("  [ExamBoardGrade] [text]  Not NULL, ")
        x.AppendLine("  [Cost] [money]  Not NULL, ")
        x.AppendLine("  [OfferAccompanist] [bit]  Not NULL, ")
        x.AppendLine("  [AccompanistCost] [money]  Not NULL, ")
        x.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        x.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        x.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_ExamBoardGrade On " + TableName + " (ExamBoardGrade)")
        r.Add(x.ToString)

        x = New StringBuilder()
        x.AppendLine("CREATE INDEX " + TableName + "_ExamSession On " + TableName + " (ExamSession)")
        r.Add(x.ToString)

        ' Deleting before inserting keeps one tblSyncTables row per table name when the list is
        ' run repeatedly.
        r.Add("delete from tblSyncTables where TableName='" + TableName + "'")
        r.Add("Insert into tblSyncTables values ('" + TableName + "',1)")
        Return r
    End Function


End Class
