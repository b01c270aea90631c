' Link row tying one audition to one subject, with the SQLite statements that create its table.
' AuditionModel.AddAuditionSubject creates instances with Audition already set to the parent's key
' and leaves Subject for the caller to set.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class AuditionSubjectModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Each instance gets a new key. Audition and Subject stay Guid.Empty until assigned, and both
    ''' map to NOT NULL columns.
    ''' </summary>
    <DataMember>
    Public Property AuditionSubject As Guid = Guid.NewGuid

    <DataMember>
    Public Property Audition As Guid = System.Guid.Empty

    <DataMember>
    Public Property [Subject] As Guid = System.Guid.Empty

    ''' <summary>
    ''' Returns five statements: the table, indexes on Audition and on Subject so lookups from
    ''' either side can use an index, then the tblSyncTables delete/insert pair. The Master suffix
    ''' is applied the same way as for tblAudition.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim _Table As String = "tblAuditionSubject"
        If UseMasterDatabase Then _Table &= "Master"

        Dim _List As New List(Of String)

        Dim _SQL As New StringBuilder
        _SQL.AppendLine("CREATE TABLE " & _Table & "(")
        _SQL.AppendLine("  [AuditionSubject] [text]  Not NULL Primary Key, ")
        _SQL.AppendLine("  [Audition] [text]  Not NULL, ")
        _SQL.AppendLine("  [Subject] [text]  Not NULL, ")
        _SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_Audition On " & _Table & " (Audition)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_Subject On " & _Table & " (Subject)")
        _List.Add(_SQL.ToString)

        _List.Add("delete from tblSyncTables where TableName='" & _Table & "'")
        _List.Add("Insert into tblSyncTables values ('" & _Table & "',1)")

        Return _List
    End Function

End Class
