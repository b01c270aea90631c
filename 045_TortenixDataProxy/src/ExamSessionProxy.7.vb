' Runs filtered lookup queries against the local SQLite exam-session table and returns each
' matching row as an LKExamSessionModel in a list reply. Each method follows the same steps:
' validate the local table, choose the normal or Master table, append a filter and a sort clause
' to the SQL from LookupSQL, bind one parameter, then map each row through ReadLookup. The
' UseMasterDatabase flag is passed to both ValidateLocalTable and LookupSQL and also picks the
' table name, so all three agree on which table is read. Failures are returned in the reply's
' ErrorContext instead of being thrown.
Imports System.Data
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ExamSessionProxy
    Inherits TortenixBaseProxy


#Region " Lookups "

    ''' <summary>
    ''' Returns the non-deleted exam sessions whose ActivitySection matches the given Guid, sorted
    ''' by the configured lookup order.
    ''' </summary>
    Public Async Function ExamSessionLookupByActivitySectionAsync(ActivitySection As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionModel))

        Dim auditContext = New ServerModelListReplyContext(Of LKExamSessionModel)
        ' Validation runs before any SQL is built, so a failed check returns its ErrorContext
        ' without touching the database.
        Dim validationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not validationReply.Success Then
            auditContext.Success = False
            auditContext.ErrorContext = validationReply.ErrorContext
            Return auditContext
        End If

        Dim tableName As String = "tblExamSession"
        ' For example, UseMasterDatabase = True gives "tblExamSessionMaster", which then qualifies
        ' the RecordDeleted filter below.
        If UseMasterDatabase Then tableName &= "Master"

        Dim selectSql As String = ""
        Dim orderBy As String = GetLookupListSortOrder()

        ' An empty configured sort order falls back to sorting by ExamSessionDsc, so the appended
        ' clause always ends in an order by.
        If orderBy = "" Then orderBy = "order by ExamSessionDsc"

        selectSql = LookupSQL(UseMasterDatabase)
        ' Only the filter value goes in as a parameter, while the table name and sort clause are
        ' joined into the SQL text. The leading space keeps " where" apart from the end of the
        ' LookupSQL text.
        selectSql &= " where ActivitySection = @ActivitySection and " & tableName & ".RecordDeleted=0 " & orderBy


        Using command = New SqliteCommand(selectSql, LocalDatabase.LocalDatabaseConnection)

            Try

                command.CommandType = CommandType.Text
                ' The Guid is bound as text in the default hyphenated form that Guid.ToString
                ' gives, so a match depends on the column holding that same text.
                command.Parameters.AddWithValue("@ActivitySection", ActivitySection.ToString())

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()


                    ' Rows are mapped one at a time in reader order, which keeps the ORDER BY
                    ' sequence in ModelList. When no row matches, nothing is added.
                    Do While reader.Read()
                        auditContext.ModelList.Add(ReadLookup(reader))
                    Loop


                End Using


            Catch ex As Exception

                ' Rows read before the failure stay in ModelList, so callers must check Success
                ' rather than rely on the list alone.
                auditContext.Success = False
                auditContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ' The command's text and parameters are attached to the error so that the failing
                ' query can be seen.
                auditContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return auditContext

            End Try

        End Using

        ' Reached only when validation and the query both succeeded.
        Return auditContext

    End Function

    ''' <summary>
    ''' Same steps as the ActivitySection lookup, with the filter on the ActivityLevel column
    ''' instead.
    ''' </summary>
    Public Async Function ExamSessionLookupByActivityLevelAsync(ActivityLevel As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionModel))

        Dim auditContext = New ServerModelListReplyContext(Of LKExamSessionModel)
        Dim validationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not validationReply.Success Then
            auditContext.Success = False
            auditContext.ErrorContext = validationReply.ErrorContext
            Return auditContext
        End If

        Dim tableName As String = "tblExamSession"
        If UseMasterDatabase Then tableName &= "Master"

        Dim selectSql As String = ""
        Dim orderBy As String = GetLookupListSortOrder()

        If orderBy = "" Then orderBy = "order by ExamSessionDsc"

        selectSql = LookupSQL(UseMasterDatabase)
        selectSql &= " where ActivityLevel = @ActivityLevel and " & tableName & ".RecordDeleted=0 " & orderBy


        Using command = New SqliteCommand(selectSql, LocalDatabase.LocalDatabaseConnection)

            Try

                command.CommandType = CommandType.Text
                ' ActivityLevel is bound in the same text form as the Guid in the ActivitySection
                ' lookup.
                command.Parameters.AddWithValue("@ActivityLevel", ActivityLevel.ToString())

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()


                    Do While reader.Read()
                        auditContext.ModelList.Add(ReadLookup(reader))
                    Loop


                End Using


            Catch ex As Exception

                auditContext.Success = False
                auditContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                auditContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return auditContext

            End Try

        End Using

        Return auditContext

    End Function

    ''' <summary>
    ''' Same steps as the other lookups, with the filter on the ServiceType column.
    ''' </summary>
    Public Async Function ExamSessionLookupByServiceTypeAsync(ServiceType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionModel))

        Dim auditContext = New ServerModelListReplyContext(Of LKExamSessionModel)
        Dim validationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not validationReply.Success Then
            auditContext.Success = False
            auditContext.ErrorContext = validationReply.ErrorContext
            Return auditContext
        End If

        Dim tableName As String = "tblExamSession"
        If UseMasterDatabase Then tableName &= "Master"

        Dim selectSql As String = ""
        Dim orderBy As String = GetLookupListSortOrder()

        If orderBy = "" Then orderBy = "order by ExamSessionDsc"

        selectSql = LookupSQL(UseMasterDatabase)
        selectSql &= " where ServiceType = @ServiceType and " & tableName & ".RecordDeleted=0 " & orderBy


        Using command = New SqliteCommand(selectSql, LocalDatabase.LocalDatabaseConnection)

            Try

                command.CommandType = CommandType.Text
                ' ServiceType is also bound as its default Guid text.
                command.Parameters.AddWithValue("@ServiceType", ServiceType.ToString())

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()


                    Do While reader.Read()
                        auditContext.ModelList.Add(ReadLookup(reader))
                    Loop


                End Using


            Catch ex As Exception

                auditContext.Success = False
                auditContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                auditContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return auditContext

            End Try

        End Using

        Return auditContext

    End Function

    ''' <summary>
    ''' Filters on an exact ExamSessionCode string rather than a Guid. The same code can return more
    ''' than one row, so the result is still a list.
    ''' </summary>
    Public Async Function ExamSessionLookupByExamSessionCodeAsync(ExamSessionCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionModel))

        Dim auditContext = New ServerModelListReplyContext(Of LKExamSessionModel)
        Dim validationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not validationReply.Success Then
            auditContext.Success = False
            auditContext.ErrorContext = validationReply.ErrorContext
            Return auditContext
        End If

        Dim tableName As String = "tblExamSession"
        If UseMasterDatabase Then tableName &= "Master"

        Dim selectSql As String = ""
        Dim orderBy As String = GetLookupListSortOrder()

        If orderBy = "" Then orderBy = "order by ExamSessionDsc"

        selectSql = LookupSQL(UseMasterDatabase)
        ' The parentheses only group the code test; they do not change the result of the AND.
        selectSql &= " where (ExamSessionCode = @ExamSessionCode) and " & tableName & ".RecordDeleted=0 " & orderBy


        Using command = New SqliteCommand(selectSql, LocalDatabase.LocalDatabaseConnection)

            Try

                command.CommandType = CommandType.Text
                ' A Nothing code is bound as an empty string. Such a call therefore returns only
                ' rows whose ExamSessionCode is empty, not every row.
                command.Parameters.AddWithValue("@ExamSessionCode", If(ExamSessionCode, ""))

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()


                    Do While reader.Read()
                        auditContext.ModelList.Add(ReadLookup(reader))
                    Loop


                End Using


            Catch ex As Exception

                auditContext.Success = False
                auditContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                auditContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                ' Like the other lookups, it returns early with Success = False and whatever rows
                ' were already added.
                Return auditContext

            End Try

        End Using

        ' All matching rows have been read and the reader has been disposed by this point.
        Return auditContext

    End Function

#End Region

End Class
