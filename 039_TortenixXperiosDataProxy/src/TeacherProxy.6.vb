' Removes teacher rows for sync and reads teacher lookup models, against either the regular
' teacher table or its Master variant depending on UseMasterDatabase. The delete methods either
' remove rows outright or flag them with RecordDeleted = 1, inside a transaction on a fresh
' DatabaseConnection. TeacherLookupItemAsync reuses TeacherLookupAsync by turning an ID into a
' predicate. Errors are reported through the returned reply context, not thrown.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TeacherProxy
  Inherits TortenixBaseProxy

#Region " Delete "

  Public Async Function DeleteTeacherToSyncAsync(ByVal RecordInSync As Boolean, ByVal TeacherID As System.Guid) As Task(Of ServerReplyContext)

    ' Response
    Dim Response As New ServerReplyContext

    ' Table
    Dim tableName As String = "tblTeacher"
    ' With UseMasterDatabase the same statements target "tblTeacherMaster" instead of
    ' "tblTeacher".
    If Me.UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Using cn As New DatabaseConnection
      Using txn As SqliteTransaction = cn.Connection.BeginTransaction(True)

        ' A record already in sync is physically deleted; otherwise it is only flagged as
        ' RecordDeleted so the deletion can still be carried to the other side.
        If RecordInSync Then
          Using cmd As New SqliteCommand("Delete from " & tableName & " where [TeacherID] = @TeacherID", cn.Connection, txn)
            Try
              cmd.CommandType = CommandType.Text
              ' The Guid is bound as its string form, so the column is matched against text.
              cmd.Parameters.AddWithValue("@TeacherID", TeacherID.ToString)
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              ' The catch records the failure and the SQL text in Response instead of rethrowing,
              ' so the caller must check Success.
              Response.Success = False
              Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TeacherID] = @TeacherID", cn.Connection, txn)
            Try
              cmd.CommandType = CommandType.Text
              cmd.Parameters.AddWithValue("@TeacherID", TeacherID.ToString)
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Response.Success = False
              Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If

        ' Commit is reached after the command whether it succeeded or was caught above.
        txn.Commit()

      End Using
    End Using

    Return Response

  End Function

#End Region

#Region " DeleteTeacherListToSyncAsync Async "

  Public Async Function DeleteTeacherListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTeacherIDGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)

    ' Response
    Dim Response As New ServerReplyContext

    ' Table
    Dim tableName As String = "tblTeacher"
    If Me.UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    ' Builds a quoted, comma-separated list for the IN clause; for two IDs a and b it becomes
    ' 'a','b'. An empty list leaves the string empty.
    Dim teacherIDs As String = ""
    For Each item As Guid In syncTeacherIDGuids
      If teacherIDs <> "" Then
        teacherIDs &= ","
      End If
      teacherIDs &= "'" & item.ToString & "'"
    Next

    Using cn As New DatabaseConnection
      Using txn As SqliteTransaction = cn.Connection.BeginTransaction(True)

        ' Same choice as the single-row version: hard delete when in sync, soft delete flag
        ' otherwise, applied to every listed ID in one statement.
        If RecordInSync Then

          Using cmd As New SqliteCommand("Delete from " & tableName & " where [TeacherID] In (" & teacherIDs & ")", cn.Connection, txn)
            Try
              cmd.CommandType = CommandType.Text
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Response.Success = False
              Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else

          Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TeacherID] In (" & teacherIDs & ")", cn.Connection, txn)
            Try
              cmd.CommandType = CommandType.Text
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Response.Success = False
              Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using

        End If


        txn.Commit()

      End Using
    End Using

    Return Response

  End Function

#End Region

#Region " TeacherLookup "

  Public Async Function TeacherLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeacherModel))

    Dim Response As New ServerLKModelListReplyContext(Of LKTeacherModel)
    Dim ModelList As New List(Of LKTeacherModel)

    ' Table
    Dim tableName As String = "tblTeacher"
    If Me.UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Dim sOrderBy As String = ""
    Dim sSQL As String = ""

    ' A sort order supplied by GetLookupListSortOrder wins; only when it returns an empty string
    ' does the query fall back to ordering by DateStarted.
    sOrderBy = GetLookupListSortOrder()
    If sOrderBy = "" Then
      sOrderBy = "order by " & tableName & ".DateStarted"
    End If
    sSQL = LookupSQL()

    ' Rows flagged RecordDeleted are excluded from every lookup, with or without a predicate.
    If Predicate = "" Then
      sSQL &= " where " & tableName & ".RecordDeleted = 0 " & sOrderBy
    Else
      ' The caller's predicate is wrapped in parentheses so an OR inside it cannot bypass the
      ' RecordDeleted filter.
      sSQL &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sOrderBy
    End If

    Using cn As New DatabaseConnection
      Using cmd As New SqliteCommand(sSQL, cn.Connection)
        Try
          cmd.CommandType = CommandType.Text
          Using RS As SqliteDataReader = Await cmd.ExecuteReaderAsync
            Do While RS.Read
              ' ReadLookup maps each row to an LKTeacherModel in the order the query returns them.
              ModelList.Add(ReadLookup(RS))
            Loop
          End Using
          ' ModelList is assigned only once reading finishes; after an exception the response
          ' keeps Success = False and no list is set here.
          Response.ModelList = ModelList
        Catch ex As Exception
          Response.Success = False
          Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End Using

    Return Response

  End Function

#End Region

#Region " TeacherLookupItem "

  Public Async Function TeacherLookupItemAsync(ByVal TeacherID As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherModel))

    Dim Response As New ServerLKModelReplyContext(Of LKTeacherModel)

    Dim tableName As String = "tblTeacher"
    If Me.UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    ' Qualifies the column with the table name, giving for example tblTeacher.TeacherID =
    ' '<guid>', and feeds it to TeacherLookupAsync as its predicate.
    Dim LookupListResponse As ServerLKModelListReplyContext(Of LKTeacherModel) = Await Me.TeacherLookupAsync(String.Format(tableName & ".TeacherID = '{0}'", TeacherID))
    If LookupListResponse.Success Then
      ' FirstOrDefault yields Nothing when no undeleted row matches, so a missing teacher is not
      ' treated as an error.
      Response.Model = LookupListResponse.ModelList.FirstOrDefault
    Else
      ' The list call's error context is carried into this single-item reply.
      Response.SetError(LookupListResponse.ErrorContext, "")
    End If

    Return Response

  End Function

#End Region

End Class
