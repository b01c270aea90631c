' Reads and removes vision assignment rows in the local SQLite database, using either the normal
' table or the one with the "Master" suffix. Every method first calls ValidateLocalTable and stops
' with its error if that fails. It then builds SQL text against the shared LocalDatabase
' connection and runs it. Lookup methods start from LookupSQL, add a RecordDeleted = 0 filter, and
' turn each row into a model through ReadLookup. Errors are caught and returned in the reply
' context, together with the documented command, instead of being thrown to the caller.
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports System
Imports System.Data
Imports Microsoft.Data.Sqlite

Partial Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' When RecordInSync is True the rows are physically deleted. Otherwise they are only flagged
    ''' with RecordDeleted = 1, which hides them from every lookup below because those all filter on
    ''' RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionAssignmentGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim oReply As ServerObjectReplyContext(Of Boolean)

        'Validate local DB
        oReply = ValidateLocalTable(UseMasterDatabase)
        ' When validation fails, its reply is converted and returned, and no SQL runs.
        If oReply.Success = False Then
            Return oReply.ToServerReplyContext
        End If

        ' For example, "tblVisionAssignment" becomes "tblVisionAssignmentMaster" when
        ' UseMasterDatabase is True.
        Dim tableName As String = "tblVisionAssignment"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        ' Builds a quoted, comma-separated list for the IN clause. Two GUIDs a and b give 'a','b',
        ' because a comma is added only once the string is no longer empty. An empty list leaves
        ' the IN parentheses empty.
        Dim guidIDString As String = ""
        For Each guid As Guid In syncVisionAssignmentGuids
            If Not guidIDString = "" Then
                guidIDString = guidIDString & ","
            End If
            guidIDString = guidIDString & "'" & guid.ToString & "'"
        Next

        ' A single reply object serves both branches. Only a caught exception changes its Success
        ' and ErrorContext.
        Dim oServerReplyContext As New ServerReplyContext
        If RecordInSync Then

            Using command As New SqliteCommand("Delete from " & tableName & " where [VisionAssignment] In (" & guidIDString & ")",
                                                     LocalDatabase.LocalDatabaseConnection)
                command.CommandType = CommandType.Text
                Try
                    Await command.ExecuteNonQueryAsync()
                Catch ex As Exception
                    oServerReplyContext.Success = False
                    oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    ' The command text is attached so the failing statement can be seen alongside
                    ' the error.
                    oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try

            End Using

        Else

            ' The soft delete keeps the rows, so they remain available to whatever reads
            ' RecordDeleted later.
            Using command As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [VisionAssignment] In (" & guidIDString & ")",
                                               LocalDatabase.LocalDatabaseConnection)
                command.CommandType = CommandType.Text
                Try
                    Await command.ExecuteNonQueryAsync
                Catch ex As Exception
                    oServerReplyContext.Success = False
                    oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try

            End Using
        End If
        Return oServerReplyContext

    End Function

    ''' <summary>
    ''' Returns every non-deleted row. An optional Predicate is SQL text that further restricts the
    ''' result.
    ''' </summary>
    Public Async Function VisionAssignmentLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim oReply As New ServerLKModelListReplyContext(Of LKVisionAssignmentModel)

        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)

        Dim tableName As String = "tblVisionAssignment"
        If UseMasterDatabase = True Then tableName = tableName & "Master"
        If oValidateReply.Success Then
            Dim SQL = ""
            ' An empty sort order from GetLookupListSortOrder falls back to sorting by
            ' VisionPeriod, qualified with the chosen table name.
            Dim sortOrder As String = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by " & tableName & ".VisionPeriod"
            End If

            SQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                SQL &= " where " & tableName & ".RecordDeleted = 0 " & sortOrder
            Else
                ' The predicate is wrapped in parentheses so that any OR inside it cannot bypass
                ' the RecordDeleted = 0 condition.
                SQL &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
            End If

            Using command As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    command.CommandType = CommandType.Text
                    Using reader As SqliteDataReader = Await command.ExecuteReaderAsync
                        Do While reader.Read
                            ' Each row read is appended to ModelList, so an empty result gives an
                            ' empty list with no error set.
                            oReply.ModelList.Add(ReadLookup(reader))
                        Loop
                    End Using
                    Return oReply
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                    Return oReply
                End Try
            End Using
        Else
            ' On a validation failure the validation's own error context is passed through
            ' unchanged.
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If

    End Function

    ''' <summary>
    ''' Returns one non-deleted row by its VisionAssignment GUID.
    ''' </summary>
    Public Async Function VisionAssignmentLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionAssignmentModel))
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        If oValidateReply.Success = False Then
            Return New ServerLKModelReplyContext(Of LKVisionAssignmentModel) With {.Success = False, .ErrorContext = oValidateReply.ErrorContext}
        End If
        Dim tableName As String = "tblVisionAssignment"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        Dim oReply As New ServerLKModelReplyContext(Of LKVisionAssignmentModel)
        ' String.Format places the GUID text into {0}, inside single quotes.
        Using command As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionAssignment = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                command.CommandType = CommandType.Text
                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Do While reader.Read
                        ' The loop keeps only the last row read. When no row matches, Model keeps
                        ' whatever value the new reply started with.
                        oReply.Model = ReadLookup(reader)
                    Loop
                End Using
            Catch ex As Exception
                oReply.Success = False
                oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
            End Try
        End Using
        Return oReply

    End Function

    ''' <summary>
    ''' Returns the non-deleted rows for one teacher, sorted as in the list lookup.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))

        Dim oReply As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not oValidateReply.Success Then
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If

        Dim tableName As String = "tblVisionAssignment"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        Dim SQL = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then
            ' Unlike the list lookup, this fallback sort column is not qualified with the table
            ' name.
            sortOrder = "order by VisionPeriod"
        End If

        SQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format in the next statement with the TeacherID
        ' GUID.
        SQL &= " where TeacherID = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

        Using command As New SqliteCommand(String.Format(SQL, TeacherID),
                                           LocalDatabase.LocalDatabaseConnection)
            Try
                command.CommandType = CommandType.Text

                Using Reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Do While Reader.Read
                        oReply.ModelList.Add(ReadLookup(Reader))
                    Loop
                End Using
                ' Returning inside the Using blocks still disposes the reader and the command.
                Return oReply
            Catch ex As Exception
                oReply.Success = False
                oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return oReply
            End Try
        End Using


    End Function
End Class
