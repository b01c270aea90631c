' Loads lookup lists of pupil records from the local SQLite database, each method filtering on one
' column or a pair of columns. Every method follows the same path. It validates the local table
' through ValidateLocalTable, picks the live or master table name, and appends a WHERE clause and
' sort order to the text from LookupSQL. It then reads each row into an LKPupilModel through
' ReadLookup. Any failure comes back in the reply's Success and ErrorContext rather than being
' thrown, and the failing command text is attached for diagnosis.
Option Strict Off
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the non-deleted pupils whose Contact2RelationshipType column equals the given Guid,
    ''' converted to lookup models in the configured sort order.
    ''' </summary>
    Public Async Function PupilLookupByContact2RelationshipTypeAsync(
                      ByVal Contact2RelationshipType As Guid,
                      Optional ByVal UseMasterDatabase As Boolean = False
                                                                    ) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKPupilModel)

        ' Validation runs before any SQL is built, so a missing or invalid local table ends the
        ' call with the validator's error context and an empty list.
        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Validate.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = Validate.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblPupil"
        ' With UseMasterDatabase set, "tblPupil" becomes "tblPupilMaster", and both the WHERE
        ' clause and the default sort are qualified with that name.
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim SqlStatement As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort order falls back to pupil number, so with the master table the
        ' suffix reads "order by tblPupilMaster.PupilNo".
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilNo"

        SqlStatement = LookupSQL(UseMasterDatabase)
        ' The appended clause adds to the LookupSQL text, for example " where
        ' tblPupil.Contact2RelationshipType = '{0}' and tblPupil.RecordDeleted=0 order by
        ' tblPupil.PupilNo", so soft-deleted rows are left out.
        SqlStatement = SqlStatement & " where " & TableName & ".Contact2RelationshipType = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
        ' String.Format puts the Guid's default hyphenated text in place of {0} inside the quotes,
        ' so the comparison is made against the column's stored text.
        Using Command As New SqliteCommand(String.Format(SqlStatement, Contact2RelationshipType), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                ' An exception from executing the command or reading a row reaches the outer
                ' Catch, which turns it into a failed reply.
                Dim Reader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                Try
                    While Reader.Read()
                        ReturnValue.ModelList.Add(ReadLookup(Reader))
                    End While
                Finally
                    ' The reader is disposed in Finally, so it is released even when ReadLookup
                    ' throws partway through the rows.
                    If Reader IsNot Nothing Then
                        Reader.Dispose()
                    End If
                End Try

                ' When no rows match, the reply still goes back with an empty ModelList, and this
                ' path never sets Success to False.
                Return ReturnValue
            Catch ex As Exception
                ReturnValue.Success = False
                ' The error context records the exception and the current method, and the next
                ' line adds the command as built so the failing SQL can be seen.
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                Return ReturnValue
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Same flow as the Contact2RelationshipType lookup, except that the filter is the Disability5
    ''' column matched against the given Guid.
    ''' </summary>
    Public Async Function PupilLookupByDisability5Async(
                      ByVal Disability5 As Guid,
                      Optional ByVal UseMasterDatabase As Boolean = False
                                                                    ) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKPupilModel)

        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Validate.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = Validate.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblPupil"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim SqlStatement As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilNo"

        SqlStatement = LookupSQL(UseMasterDatabase)
        ' Only the column name differs from the other Guid lookups. Table choice, the
        ' RecordDeleted filter and the sort order work the same way.
        SqlStatement = SqlStatement & " where " & TableName & ".Disability5 = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As New SqliteCommand(String.Format(SqlStatement, Disability5), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                Dim Reader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                Try
                    While Reader.Read()
                        ReturnValue.ModelList.Add(ReadLookup(Reader))
                    End While
                Finally
                    If Reader IsNot Nothing Then
                        Reader.Dispose()
                    End If
                End Try

                Return ReturnValue
            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                Return ReturnValue
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Matches pupils by pupil number. The number is written into the SQL as a quoted literal, so
    ''' 42 becomes PupilNo = '42', and the result is still a list.
    ''' </summary>
    Public Async Function PupilLookupByPupilNoAsync(
                                                ByVal PupilNo As Integer,
                                                Optional ByVal UseMasterDatabase As Boolean = False
                                                ) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKPupilModel)

        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Validate.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = Validate.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblPupil"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim SqlStatement As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilNo"

        SqlStatement = LookupSQL(UseMasterDatabase)
        ' PupilNo here is not qualified with the table name, unlike RecordDeleted and the default
        ' sort column, so it resolves against whatever the LookupSQL text exposes.
        SqlStatement = SqlStatement & " where (PupilNo = '{0}') and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As New SqliteCommand(String.Format(SqlStatement, PupilNo), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                Dim Reader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                Try
                    While Reader.Read()
                        ReturnValue.ModelList.Add(ReadLookup(Reader))
                    End While
                Finally
                    If Reader IsNot Nothing Then
                        Reader.Dispose()
                    End If
                End Try

                Return ReturnValue
            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                Return ReturnValue
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Matches on both contact name and contact ID. The name is sent as a bound parameter, while
    ''' the Guid is formatted into the SQL text.
    ''' </summary>
    Public Async Function PupilLookupByContactNameContactIDAsync(
                      ByVal ContactName As String, ByVal ContactID As Guid,
                      Optional ByVal UseMasterDatabase As Boolean = False
                                                                    ) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKPupilModel)

        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Validate.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = Validate.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblPupil"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim SqlStatement As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilNo"

        SqlStatement = LookupSQL(UseMasterDatabase)
        ' The @ContactName placeholder passes through String.Format unchanged because only {0} is
        ' replaced, and the parameter added below binds it.
        SqlStatement = SqlStatement & " where (ContactName = @ContactName and ContactID = '{0}') and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As New SqliteCommand(String.Format(SqlStatement, ContactID), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                ' A Nothing contact name is bound as an empty string, so it matches only rows
                ' whose ContactName is empty text, not rows where it is NULL.
                Command.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                Dim Reader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                Try
                    While Reader.Read()
                        ReturnValue.ModelList.Add(ReadLookup(Reader))
                    End While
                Finally
                    If Reader IsNot Nothing Then
                        Reader.Dispose()
                    End If
                End Try

                Return ReturnValue
            Catch ex As Exception
                ReturnValue.Success = False
                ' Failures are reported the same way as in the other lookups. The
                ' DocumentSQLiteCommand text shows the formatted ContactID, and the name value is
                ' carried in the command's parameter.
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                Return ReturnValue
            End Try
        End Using

    End Function
End Class
