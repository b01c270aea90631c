' Records a teacher contract's full-time-equivalent value from a given date, and builds the SQLite
' table, index and sync statements for storing it. Several rows can share one TeacherContract,
' each with its own FTEDate.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContractFTEModel
    Inherits ListBaseModel

    <DataMember>
    Public Property TeacherContractFTE As Guid = Guid.NewGuid()

    <DataMember>
    Public Property TeacherContract As Guid = Guid.Empty

    ''' <summary>
    ''' Set to the current local date and time when the object is built.
    ''' </summary>
    <DataMember>
    Public Property FTEDate As Date = Date.Now

    ''' <summary>
    ''' A Single, stored in the SQLite real column. It starts at 0 until the caller sets it.
    ''' </summary>
    <DataMember>
    Public Property FTE As Single = 0

    Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' The statements come in the order they must run. The index on TeacherContract follows the
    ''' table it refers to, and the delete before the insert keeps one sync row when this is rerun.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTeacherContractFTE"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim ReturnList As New List(Of String)
        Dim sb As New System.Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherContractFTE] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherContract] [text]  Not NULL, ")
        sb.AppendLine("  [FTEDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [FTE] [real]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New System.Text.StringBuilder

        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherContract On " & TableName & " (TeacherContract)")
        ReturnList.Add(sb.ToString)

        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function
End Class
