Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

#Region " Lookup "

    ''' <summary>
    ''' Returns Audition Applicants as a LKAuditionApplicantModel
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function AuditionApplicantLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))

        ' instantiate returned object
        Dim ReplyContext As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
        ' validate local database object
        Dim LocalDatabaseValidationContext = ValidateLocalTable(UseMasterDatabase)
        ' A failed table check returns before any SQL is built. The reply carries only the
        ' validation error, so the caller sees Success = False rather than an exception.
        If LocalDatabaseValidationContext.Success = False Then
            ' transfer error context
            ReplyContext.Success = False
            ' The validation error is passed through unchanged. No command exists yet, so nothing
            ' is added as AdditionalInformation.
            ReplyContext.ErrorContext = LocalDatabaseValidationContext.ErrorContext
            ' exit function
            Return ReplyContext
        End If
        ' get local table name
        Dim LocalTableName As String = "tblAuditionApplicant"
        ' The master copy lives in its own table named with a "Master" suffix, e.g.
        ' "tblAuditionApplicantMaster". The where clause and the default sort qualify columns by
        ' this name, so it has to match the table that LookupSQL uses for the same flag.
        If UseMasterDatabase = True Then LocalTableName = LocalTableName & "Master"

        ' instantiate SQL
        Dim SQL As String = ""
        ' A sort order returned here is appended after the where clause, so it must be a complete
        ' "order by ..." clause. An empty string means none is set.
        Dim SortOrder = GetLookupListSortOrder()
        ' The default is ordered by audition, e.g. "order by tblAuditionApplicant.Audition", or
        ' "order by tblAuditionApplicantMaster.Audition" for the master copy.
        If SortOrder = "" Then SortOrder = "order by " & LocalTableName & ".Audition"
        ' get lookup sql
        SQL = LookupSQL(UseMasterDatabase)
        ' append where clause
        SQL &= " where " & LocalTableName & ".PupilID = @PupilID and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
        ' get command
        Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)

            ' The catch sits inside the Using block so the command is still available to attach
            ' its SQL to the error. Rows already read before a failure stay in ModelList, so on
            ' Success = False the list may be partial. The PupilID is bound as Guid.ToString(),
            ' which gives the lowercase hyphenated 36-character form. Matching is a text
            ' comparison, so stored PupilIDs only match in that exact form. RecordDeleted=0 leaves
            ' out rows flagged as deleted.
            Try
                ' add commandtype
                cmd.CommandType = CommandType.Text
                ' add parameter
                cmd.Parameters.AddWithValue("@PupilID", PupilID.ToString())
                ' execute reader
                Dim CommandReader = Await cmd.ExecuteReaderAsync
                ' start reading
                Using CommandReader

                    ' read all blocks into a list
                    Do While CommandReader.Read = True
                        ' get the model
                        ReplyContext.ModelList.Add(ReadLookup(CommandReader))
                        ' read the next record
                    Loop

                End Using

            Catch ex As Exception
                ' set reply success to false
                ReplyContext.Success = False
                ' get the error context
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' add command as additonal information
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using
        ' return the reply context
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Returns Audition Applicants as a LKAuditionApplicantModel
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function AuditionApplicantLookupByAuditionAsync(Audition As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))

        ' instantiate returned object
        Dim ReplyContext As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
        ' validate local database object
        Dim LocalDatabaseValidationContext = ValidateLocalTable(UseMasterDatabase)
        ' Same early return as the pupil lookup when the table check fails.
        If LocalDatabaseValidationContext.Success = False Then
            ' transfer error context
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalDatabaseValidationContext.ErrorContext
            ' exit function
            Return ReplyContext
        End If
        ' get local table name
        Dim LocalTableName As String = "tblAuditionApplicant"
        ' The table name must agree with the one LookupSQL picks for the same flag.
        If UseMasterDatabase = True Then LocalTableName = LocalTableName & "Master"

        ' instantiate SQL
        Dim SQL As String = ""
        Dim SortOrder = GetLookupListSortOrder()
        ' With no configured sort order, results fall back to ordering by audition.
        If SortOrder = "" Then SortOrder = "order by " & LocalTableName & ".Audition"
        ' get lookup sql
        SQL = LookupSQL(UseMasterDatabase)
        ' append where clause
        SQL &= " where " & LocalTableName & ".Audition = @Audition and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
        ' get command
        Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)

            ' The Audition Guid is compared as lowercase hyphenated text. The command text is
            ' attached to any error, and rows read before a failure remain in the list.
            Try
                ' add commandtype
                cmd.CommandType = CommandType.Text
                ' add parameter
                cmd.Parameters.AddWithValue("@Audition", Audition.ToString())
                ' execute reader
                Dim CommandReader = Await cmd.ExecuteReaderAsync
                ' start reading
                Using CommandReader

                    ' read all blocks into a list
                    Do While CommandReader.Read = True
                        ' get the model
                        ReplyContext.ModelList.Add(ReadLookup(CommandReader))
                        ' read the next record
                    Loop

                End Using

            Catch ex As Exception
                ' set reply success to false
                ReplyContext.Success = False
                ' get the error context
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' add command as additonal information
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using
        ' return the reply context
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Returns Audition Applicants as a LKAuditionApplicantModel
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function AuditionApplicantLookupByBookerAsync(Booker As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))

        ' instantiate returned object
        Dim ReplyContext As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
        ' validate local database object
        Dim LocalDatabaseValidationContext = ValidateLocalTable(UseMasterDatabase)
        ' Same early return as the pupil lookup when the table check fails.
        If LocalDatabaseValidationContext.Success = False Then
            ' transfer error context
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalDatabaseValidationContext.ErrorContext
            ' exit function
            Return ReplyContext
        End If
        ' get local table name
        Dim LocalTableName As String = "tblAuditionApplicant"
        ' The table name must agree with the one LookupSQL picks for the same flag.
        If UseMasterDatabase = True Then LocalTableName = LocalTableName & "Master"

        ' instantiate SQL
        Dim SQL As String = ""
        Dim SortOrder = GetLookupListSortOrder()
        ' With no configured sort order, results fall back to ordering by audition.
        If SortOrder = "" Then SortOrder = "order by " & LocalTableName & ".Audition"
        ' get lookup sql
        SQL = LookupSQL(UseMasterDatabase)
        ' append where clause
        SQL &= " where " & LocalTableName & ".Booker = @Booker and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
        ' get command
        Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)

            ' The Booker Guid is compared as lowercase hyphenated text. The command text is
            ' attached to any error, and rows read before a failure remain in the list.
            Try
                ' add commandtype
                cmd.CommandType = CommandType.Text
                ' add parameter
                cmd.Parameters.AddWithValue("@Booker", Booker.ToString())
                ' execute reader
                Dim CommandReader = Await cmd.ExecuteReaderAsync
                ' start reading
                Using CommandReader

                    ' read all blocks into a list
                    Do While CommandReader.Read = True
                        ' get the model
                        ReplyContext.ModelList.Add(ReadLookup(CommandReader))
                        ' read the next record
                    Loop

                End Using

            Catch ex As Exception
                ' set reply success to false
                ReplyContext.Success = False
                ' get the error context
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' add command as additonal information
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using
        ' return the reply context
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Returns Audition Applicants as a LKAuditionApplicantModel
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function AuditionApplicantLookupByInterestSourceAsync(InterestSource As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))

        ' instantiate returned object
        Dim ReplyContext As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
        ' validate local database object
        Dim LocalDatabaseValidationContext = ValidateLocalTable(UseMasterDatabase)
        ' Same early return as the pupil lookup when the table check fails.
        If LocalDatabaseValidationContext.Success = False Then
            ' transfer error context
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalDatabaseValidationContext.ErrorContext
            ' exit function
            Return ReplyContext
        End If
        ' get local table name
        Dim LocalTableName As String = "tblAuditionApplicant"
        ' The table name must agree with the one LookupSQL picks for the same flag.
        If UseMasterDatabase = True Then LocalTableName = LocalTableName & "Master"

        ' instantiate SQL
        Dim SQL As String = ""
        Dim SortOrder = GetLookupListSortOrder()
        ' With no configured sort order, results fall back to ordering by audition.
        If SortOrder = "" Then SortOrder = "order by " & LocalTableName & ".Audition"
        ' get lookup sql
        SQL = LookupSQL(UseMasterDatabase)
        ' append where clause
        SQL &= " where " & LocalTableName & ".InterestSource = @InterestSource and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
        ' get command
        Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)

            ' The InterestSource Guid is compared as lowercase hyphenated text. The command text
            ' is attached to any error, and rows read before a failure remain in the list.
            Try
                ' add commandtype
                cmd.CommandType = CommandType.Text
                ' add parameter
                cmd.Parameters.AddWithValue("@InterestSource", InterestSource.ToString())
                ' execute reader
                Dim CommandReader = Await cmd.ExecuteReaderAsync
                ' start reading
                Using CommandReader

                    ' read all blocks into a list
                    Do While CommandReader.Read = True
                        ' get the model
                        ReplyContext.ModelList.Add(ReadLookup(CommandReader))
                        ' read the next record
                    Loop

                End Using

            Catch ex As Exception
                ' set reply success to false
                ReplyContext.Success = False
                ' get the error context
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' add command as additonal information
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using
        ' return the reply context
        Return ReplyContext

    End Function

#End Region

End Class
