Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' One centre of an exam board, stored in tblExamBoardCentre. ExamBoard links it to its board
''' and is Guid.Empty until set. ExamBoardModel.AddExamBoardCentre sets it.
''' </summary>
Public Class ExamBoardCentreModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Unique ExamBoardCentre field.<br></br>
    ''' This field is mapped to the table tblExamBoardCentre.
    ''' </summary>
    ''' <value>This property Unique ExamBoardCentre field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardCentre.ExamBoardCentre and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoardCentre As Guid = Guid.NewGuid

    ''' <summary>
    ''' ExamBoardCentreDsc field.<br></br>
    ''' This field is mapped to the table tblExamBoardCentre.
    ''' </summary>
    ''' <value>This property ExamBoardCentreDsc field. is a String. </value>
    ''' <remarks>This property maps to the field tblExamBoardCentre.ExamBoardCentreDsc and is a Object type of System.String. </remarks>
    <DataMember()> Public Property ExamBoardCentreDsc As String = ""

    ''' <summary>
    ''' ExamBoard field.<br></br>
    ''' This field is mapped to the table tblExamBoardCentre.
    ''' </summary>
    ''' <value>This property ExamBoard field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoardCentre.ExamBoard and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoard As Guid = Guid.Empty

    ''' <summary>
    ''' Archive field.<br></br>
    ''' This field is mapped to the table tblExamBoardCentre.
    ''' </summary>
    ''' <value>This property Archive field. is a Boolean. </value>
    ''' <remarks>This property maps to the field tblExamBoardCentre.Archive and is a Object type of System.Boolean. </remarks>
    <DataMember()> Public Property Archive As Boolean = False

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns the statements in run order: create the table, index it, then register it in
    ''' tblSyncTables. With UseMasterDatabase the name gets "Master" appended, e.g.
    ''' "tblExamBoardCentreMaster". The index and sync entry use the same name. CREATE TABLE has
    ''' no IF NOT EXISTS, so the table must not exist yet.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim FileTable As String = "tblExamBoardCentre"
        If UseMasterDatabase = True Then
            FileTable &= "Master"
        End If
        Dim oList As New List(Of String)
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & FileTable & "(")
        ' The Guid key is stored as text.
        sSQL.AppendLine("  [ExamBoardCentre] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [ExamBoardCentreDsc] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(sSQL.ToString)
        sSQL = New StringBuilder
        ' SQLite index names are shared across the whole database, so the index name carries
        ' the table name. Example: "tblExamBoardCentre_ExamBoard" and
        ' "tblExamBoardCentreMaster_ExamBoard" can coexist.
        sSQL.AppendLine("CREATE INDEX " & FileTable & "_ExamBoard On " & FileTable & " (ExamBoard)")
        oList.Add(sSQL.ToString)
        ' Deleting before inserting keeps one tblSyncTables row per table, even when this list
        ' is run again.
        oList.Add("delete from tblSyncTables where TableName='" & FileTable & "'")
        ' The insert lists no columns, so tblSyncTables must take exactly a name and a number,
        ' in that order.
        oList.Add("Insert into tblSyncTables values ('" & FileTable & "',1)")
        Return oList
    End Function
End Class
