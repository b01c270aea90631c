' Deletes and reads exam session applicant rows in a SQLite database, using the table named
' tblExamSessionApplicant or, when UseMasterDatabase is set, tblExamSessionApplicantMaster. The
' two delete methods either remove rows outright or set RecordDeleted = 1, depending on
' RecordInSync. Each delete runs inside a transaction that is then committed. The lookup builds
' its SQL from LookupSQL, an optional caller predicate, a RecordDeleted = 0 filter and a sort
' clause, and turns each row into a model through ReadLookup; the single-item lookup reuses it
' with a key predicate. Errors are not rethrown but reported through the reply's Success flag and
' ErrorContext.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core

Imports Tortenix.Xperios.Models
Imports System.IO.Compression
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.DataProxy.ProxyHelper


Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

#Region " Sync Functions"


    ''' <summary>
    ''' RecordInSync True physically deletes the row; False only sets RecordDeleted = 1, which
    ''' leaves the row in place but hides it from the lookups below, since they filter on
    ''' RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteExamSessionApplicantToSyncAsync(ByVal RecordInSync As Boolean, ExamSessionApplicant As Guid) As Task(Of ServerReplyContext)
        'Set the reply for this function
        Dim lReply As New ServerReplyContext

        ' The same suffix rule is repeated in every method here, so all of them read and write the
        ' same table for a given UseMasterDatabase setting.
        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using lConnection As New DatabaseConnection
            Using lTrans = lConnection.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using lCmd As New SqliteCommand("Delete from " & TableName & " where [ExamSessionApplicant] = @ExamSessionApplicant", lConnection.Connection, lTrans)

                        Try
                            lCmd.CommandType = System.Data.CommandType.Text
                            ' The key is bound as its string form, so a match depends on the
                            ' column holding Guid text in the lowercase hyphenated format that
                            ' Guid.ToString produces.
                            lCmd.Parameters.AddWithValue("@ExamSessionApplicant", ExamSessionApplicant.ToString())
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' The exception is caught into the reply instead of being thrown, and
                            ' DocumentSQLiteCommand attaches a description of the failing command.
                            lReply.Success = False
                            lReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lCmd)
                        End Try

                    End Using
                Else
                    Using lCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSessionApplicant] = @ExamSessionApplicant", lConnection.Connection, lTrans)

                        Try
                            lCmd.CommandType = System.Data.CommandType.Text
                            lCmd.Parameters.AddWithValue("@ExamSessionApplicant", ExamSessionApplicant.ToString())
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lCmd)
                        End Try

                    End Using
                End If


                ' Commit is reached on both the success path and the caught-error path; only the
                ' reply's Success flag tells the caller which one happened.
                lTrans.Commit()
            End Using
        End Using


        Return lReply
    End Function


    ''' <summary>
    ''' This is the list form of the single delete: the same two modes applied to many keys in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteExamSessionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, syncExamSessionApplicantGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        'Set the reply for this function
        Dim lReply As New ServerReplyContext

        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list for the IN clause; for example, Guids a and b give
        ' 'a','b'. An empty list leaves the clause as In ().
        Dim GuidString As String = ""
        For Each Guid In syncExamSessionApplicantGuids
            If GuidString <> "" Then
                GuidString &= ","
            End If
            GuidString &= "'" & Guid.ToString() & "'"
        Next

        Using lConnection As New DatabaseConnection
            Using lTrans = lConnection.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' The keys are written into the SQL text rather than bound, which is why no
                    ' Parameters are added to this command.
                    Using lCmd As New SqliteCommand("Delete from " & TableName & " where [ExamSessionApplicant] In (" & GuidString & ")", lConnection.Connection, lTrans)

                        Try
                            lCmd.CommandType = System.Data.CommandType.Text
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lCmd)
                        End Try

                    End Using
                Else
                    Using lCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSessionApplicant] In (" & GuidString & ")", lConnection.Connection, lTrans)

                        Try
                            lCmd.CommandType = System.Data.CommandType.Text
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lCmd)
                        End Try

                    End Using
                End If


                ' As in the single delete, the commit runs whether or not the command failed.
                lTrans.Commit()
            End Using
        End Using


        Return lReply
    End Function

#End Region

#Region " Lookup Functions"

    ''' <summary>
    ''' Predicate is inserted as raw SQL and wrapped in parentheses, so an OR inside it stays
    ''' grouped and cannot bypass the RecordDeleted filter.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        'Set the reply for this function
        Dim lReply As New ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim lLookups As New List(Of LKExamSessionApplicantModel)


        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim strSQL As String = ""

        ' A non-empty result must be a complete clause, because it is appended as is; an empty one
        ' falls back to ordering by the table's ExamSession column.
        Dim SortOrder As String = GetLookupListSortOrder()

        If SortOrder = "" Then SortOrder = "order by " & TableName & ".ExamSession"

        strSQL = LookupSQL()

        If Predicate = "" Then
            ' With no predicate, the default order and the non-master table, this produces
            ' LookupSQL() followed by " where tblExamSessionApplicant.RecordDeleted = 0 order by
            ' tblExamSessionApplicant.ExamSession". LookupSQL must therefore end where a where
            ' clause can follow.
            strSQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            strSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using lConnection As New DatabaseConnection
            Using lCmd As New SqliteCommand(strSQL, lConnection.Connection)
                Try
                    lCmd.CommandType = System.Data.CommandType.Text
                    Using lRdr = Await lCmd.ExecuteReaderAsync
                        While lRdr.Read
                            ' Models are added in the query's sort order.
                            lLookups.Add(ReadLookup(lRdr))
                        End While
                    End Using

                    lReply.ModelList = lLookups
                    Return lReply

                Catch ex As Exception
                    ' On failure ModelList is never assigned, so callers should check Success
                    ' before reading it.
                    lReply.Success = False
                    lReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lCmd)
                    Return lReply

                End Try
            End Using
        End Using
    End Function


    Public Async Function ExamSessionApplicantLookupItemAsync(ByVal ExamSessionApplicant As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamSessionApplicantModel))
        'Set the reply for this function
        Dim lReply As New ServerLKModelReplyContext(Of LKExamSessionApplicantModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")
        ' The predicate becomes, for example, tblExamSessionApplicant.ExamSessionApplicant =
        ' '<guid text>'. Because it goes through the full lookup, a soft-deleted applicant returns
        ' no model.
        Dim lookupReply = Await ExamSessionApplicantLookupAsync(String.Format(TableName & ".ExamSessionApplicant = '{0}'", ExamSessionApplicant))

        If lookupReply.Success = True Then
            ' FirstOrDefault gives Nothing when no row matched, so a successful reply can still
            ' carry no Model.
            lReply.Model = lookupReply.ModelList.FirstOrDefault
        Else
            ' Passes the lookup's error context on to the caller.
            lReply.SetError(lookupReply.ErrorContext, "")
        End If

        Return lReply

    End Function

#End Region

End Class
