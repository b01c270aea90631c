' Sets up ActivityLevelProxy's local SQLite table and the row reading shared by the sync and
' lookup methods. ValidateLocalTable creates or rebuilds the table when its recorded version is
' not 2 or the table is missing, and records the version in tblSyncTables. It also caches the
' table name so later calls skip the checks. LookupSQL supplies the base select text, and
' ReadLookup turns a row into a lookup model.
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class ActivityLevelProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table was already valid or already listed in
    ''' ValidatedObjectList, and False when it has just been created. Callers can use this to tell
    ''' that a table is freshly created.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim _Reply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim _ObjectName = "tblActivityLevel"
        If UseMasterDatabase = True Then _ObjectName &= "Master"
        If LocalDatabase.ValidatedObjectList.Contains(_ObjectName) = False Then
            Dim _VersionNo = 2
            Dim _ObjectVersionNo = LocalDatabase.GetLocalObjectVersionNo(_ObjectName)
            If _ObjectVersionNo.Success = False Then Return _ObjectVersionNo.asServerObjectReplyContext(False)
            Dim _TableExists = LocalDatabase.TableExists(_ObjectName)
            If _TableExists.Success = False Then Return _TableExists
            ' A stored version of 1, or -1 when tblSyncTables has no row, differs from 2 and
            ' triggers a rebuild; dropping the table discards its rows.
            If _ObjectVersionNo.ReplyObject <> _VersionNo OrElse _TableExists.ReplyObject = False Then
                If _TableExists.ReplyObject = True Then
                    Dim _Reply1 = LocalDatabase.ExecuteLocalSQL("Drop table " & _ObjectName & "")
                    If _Reply1.Success = False Then
                        _Reply.Success = False
                        _Reply.ErrorContext = _Reply1.ErrorContext
                        Return _Reply
                    End If
                End If
                Dim sSQL = New Text.StringBuilder
                sSQL.AppendLine("CREATE TABLE " & _ObjectName & "(")
                sSQL.AppendLine("  [ActivityLevel] [text]  Not NULL Primary Key, ")
                sSQL.AppendLine("  [ActivityLevelDsc] [nvarchar]  Not NULL, ")
                sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim _CreateReply = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
                If _CreateReply.Success = False Then
                    _Reply.Success = False
                    _Reply.ErrorContext = _CreateReply.ErrorContext
                    Return _Reply
                End If
                Dim _SyncReply As ServerReplyContext
                ' -1 means no version row exists yet, so a new row is inserted; otherwise the
                ' existing row's version is updated.
                If _ObjectVersionNo.ReplyObject = -1 Then
                    _SyncReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & _ObjectName & "'," & _VersionNo & ")")
                Else
                    _SyncReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & _VersionNo & " where TableName = '" & _ObjectName & "'")
                End If
                If _SyncReply.Success = False Then
                    _Reply.Success = False
                    _Reply.ErrorContext = _SyncReply.ErrorContext
                    Return _Reply
                End If
                _Reply.ReplyObject = False
            End If
            ' Once the name is listed, later calls for it skip every check and return True.
            LocalDatabase.ValidatedObjectList.Add(If(_ObjectName, ""))
        End If
        Return (_Reply)
    End Function

    ''' <summary>
    ''' Columns are read by name. ActivityLevel is stored as text and parsed back into a Guid, so a
    ''' malformed value throws inside the lookup methods' Try blocks.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKActivityLevelModel
        Dim _Reply As New LKActivityLevelModel With
            {
                .ActivityLevel = Guid.Parse(sdr.Item("ActivityLevel")),
                .ActivityLevelDsc = sdr.Item("ActivityLevelDsc"),
                .Archive = sdr.Item("Archive")
            }
        Return _Reply
    End Function

    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim _ObjectName = "tblActivityLevel"
        If UseMasterDatabase = True Then _ObjectName &= "Master"
        Return "Select * from " & _ObjectName & ""
    End Function

End Class
