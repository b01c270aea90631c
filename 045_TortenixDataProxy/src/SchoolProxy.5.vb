' Removes school rows from the local SQLite store and reads school lookup models from it, against
' either the school table or its master copy. Each method first checks the chosen table through
' ValidateLocalTable, then runs one text command on LocalDatabase.LocalDatabaseConnection. A
' delete either removes rows outright or only sets RecordDeleted to 1. The lookups filter on
' RecordDeleted = 0, so flagged rows stop appearing in them while staying in the table. No
' exception escapes the command code: it is caught and described in the reply's ErrorContext, with
' the command text from DocumentSQLiteCommand.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' When RecordInSync is True the row is removed; otherwise it is only flagged. If validation
    ''' fails, the validation reply is converted and returned before any SQL runs.
    ''' </summary>
    Public Async Function DeleteSchoolToSyncAsync(ByVal RecordInSync As Boolean, ByVal SchoolID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TokenReply = Me.ValidateLocalTable(UseMasterDatabase)
        If TokenReply.Success = False Then
            Return TokenReply.ToServerReplyContext
        End If

        ' "tblSchool" becomes "tblSchoolMaster" when UseMasterDatabase is True; every method here
        ' derives the table name the same way.
        Dim DestinationTable As String = "tblSchool"
        If UseMasterDatabase Then
            DestinationTable &= "Master"
        End If

        Dim reply As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & DestinationTable & " where [SchoolID] = @SchoolID", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    ' The GUID is bound as its string form, so the SchoolID column is compared as
                    ' text.
                    cmd.Parameters.AddWithValue("@SchoolID", SchoolID.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' Soft delete: the row remains, but the lookups below exclude it because of their
            ' RecordDeleted = 0 filter.
            Using cmd As New SqliteCommand("Update " & DestinationTable & " Set RecordDeleted = 1 where [SchoolID] = @SchoolID", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@SchoolID", SchoolID.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Same as the single-row delete, but applied to many IDs in one statement through an IN list.
    ''' </summary>
    Public Async Function DeleteSchoolListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TokenReply = Me.ValidateLocalTable(UseMasterDatabase)
        If TokenReply.Success = False Then
            Return TokenReply.ToServerReplyContext
        End If

        Dim DestinationTable As String = "tblSchool"
        If UseMasterDatabase Then
            DestinationTable &= "Master"
        End If

        ' Builds a comma-separated list of quoted GUIDs; for IDs a and b the result is "'a','b'".
        ' An empty list leaves the string empty, giving "In ()", which SQLite treats as matching
        ' no row.
        Dim DeletePredicate As String = ""
        For Each SchoolID As Guid In syncSchoolIDGuids
            If DeletePredicate <> "" Then
                DeletePredicate &= ","
            End If
            DeletePredicate &= "'" & SchoolID.ToString & "'"
        Next

        Dim reply As New ServerReplyContext
        If RecordInSync Then
            ' No parameters are bound here; the IDs are already part of the command text.
            Using cmd As New SqliteCommand("Delete from " & DestinationTable & " where [SchoolID] In (" & DeletePredicate & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' Soft delete for the whole list, mirroring the single-row Update.
            Using cmd As New SqliteCommand("Update " & DestinationTable & " Set RecordDeleted = 1 where [SchoolID] In (" & DeletePredicate & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
    
        Return reply

    End Function

    ''' <summary>
    ''' Predicate is a raw SQL fragment inserted as-is into the WHERE clause; an empty Predicate
    ''' returns every row not flagged as deleted.
    ''' </summary>
    Public Async Function SchoolLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKSchoolModel)
        Dim TokenReply = Me.ValidateLocalTable(UseMasterDatabase)
        Dim DestinationTable As String = "tblSchool"
        If UseMasterDatabase Then
            DestinationTable &= "Master"
        End If

        If TokenReply.Success Then
            Dim SQL As String = ""
            ' An empty sort order from GetLookupListSortOrder falls back to sorting by DFENumber
            ' of the chosen table.
            Dim Order As String = Me.GetLookupListSortOrder
            If Order = "" Then
                Order = "order by " & DestinationTable & ".DFENumber"
            End If

            SQL = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & DestinationTable & ".RecordDeleted = 0 " & Order
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' deleted filter; "A or B" gives "where (A or B) and tblSchool.RecordDeleted = 0
                ' order by ...".
                SQL &= " where (" & Predicate & ") and " & DestinationTable & ".RecordDeleted = 0 " & Order
            End If

            Using cmd = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Using rdr
                        While rdr.Read
                            ' Each row is mapped by ReadLookup and appended, so no matching rows
                            ' yields an empty ModelList.
                            reply.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        Else
            ' Unlike the other methods, validation runs after the table name is built, and its
            ' ErrorContext is copied straight into the typed reply.
            reply.Success = False
            reply.ErrorContext = TokenReply.ErrorContext
            Return reply
        End If
    End Function

    ''' <summary>
    ''' Returns one lookup model by SchoolID, again ignoring rows flagged as deleted.
    ''' </summary>
    Public Async Function SchoolLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKSchoolModel))
        Dim TokenReply = Me.ValidateLocalTable(UseMasterDatabase)
        If TokenReply.Success = False Then
            Return New ServerLKModelReplyContext(Of LKSchoolModel) With {.Success = False, .ErrorContext = TokenReply.ErrorContext}
        End If

        Dim DestinationTable As String = "tblSchool"
        If UseMasterDatabase Then
            DestinationTable &= "Master"
        End If

        Dim reply As New ServerLKModelReplyContext(Of LKSchoolModel)
        ' String.Format runs over the whole text, including LookupSQL's output, so any literal
        ' brace in that output would be read as a format item.
        Using cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where SchoolID = '{0}' and " & DestinationTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                Using rdr
                    ' If several rows match, the last one read wins; if none match, Model keeps
                    ' the reply's initial value and the reply is still returned.
                    While rdr.Read
                        reply.Model = ReadLookup(rdr)
                    End While
                End Using
                Return reply
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return reply
            End Try
        End Using
    End Function

    End Class
