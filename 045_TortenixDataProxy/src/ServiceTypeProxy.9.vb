' Runs four lookups on the service type table, each returning the non-deleted rows whose given
' email-template column equals a supplied Guid. Each method follows the same path.
' ValidateLocalTable gates the call, and LookupSQL supplies the base select for the local or
' master table. A where clause and a sort order are then appended, and ReadLookup turns each
' reader row into a model added to a list reply. All four share the inherited LocalDatabase
' connection and report failure inside the reply instead of throwing.
Imports System.Data
Imports Tortenix.Core
Imports Tortenix.Core.Utility
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Looks up rows by the withdrawal-processed template column. UseMasterDatabase switches both
    ''' the validated table and the queried table to the master copy.
    ''' </summary>
    Public Async Function ServiceTypeLookupByEmailTemplateWithdrawalProcessedAsync(
                        ByVal EmailTemplateWithdrawalProcessed As Guid,
                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

        Dim reply As New ServerModelListReplyContext(Of LKServiceTypeModel)
        Dim validateReply As ServerObjectReplyContext(Of Boolean)
        Dim tableName As String
        Dim sql As String
        Dim sortOrder As String
        Dim readCommand As SqliteCommand
        Dim ex As Exception

        ' Validation runs before any SQL is built, so a failed check returns its ErrorContext with
        ' an empty ModelList and no command is created.
        validateReply = Me.ValidateLocalTable(UseMasterDatabase)

        If validateReply.Success = False Then
            reply.Success = False
            reply.ErrorContext = validateReply.ErrorContext
            Return reply
        End If

        ' The name is only used to qualify RecordDeleted. With UseMasterDatabase True it becomes
        ' tblServiceTypeMaster, matching the flag passed to LookupSQL below.
        tableName = "tblServiceType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        sql = ""

        ' An empty configured sort falls back to ordering by description. A non-empty value is
        ' appended unchanged, so it must already begin with order by.
        sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by ServiceTypeDsc"
        End If

        sql = LookupSQL(UseMasterDatabase)

        ' The Guid goes in through the quoted {0} placeholder, so the column is compared with the
        ' hyphenated 36-character text that String.Format produces for a Guid. RecordDeleted=0
        ' drops deleted rows.
        sql = sql & " where EmailTemplateWithdrawalProcessed = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

        readCommand = New SqliteCommand(String.Format(sql, EmailTemplateWithdrawalProcessed), LocalDatabase.LocalDatabaseConnection)

        Using readCommand
            Try
                readCommand.CommandType = CommandType.Text
                ' Rows arrive in the sort order chosen above. With no matches the list stays
                ' empty, and the reply still returns with Success left at its initial value.
                Using rd = Await readCommand.ExecuteReaderAsync
                    Do While rd.Read
                        reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using
                ' Returning inside the Using blocks still disposes the reader and then the
                ' command.
                Return reply

            Catch ex
                ' Rows added before the failure stay in ModelList, so callers should check Success
                ' before using the list.
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The command is documented into the error so the exact SQL, with the Guid already
                ' substituted, can be inspected.
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(readCommand)
                Return reply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Follows the same steps as the withdrawal lookup, filtering on the application-accepted
    ''' template column.
    ''' </summary>
    Public Async Function ServiceTypeLookupByEmailTemplateApplicationAcceptedAsync(
                        ByVal EmailTemplateApplicationAccepted As Guid,
                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

        Dim reply As New ServerModelListReplyContext(Of LKServiceTypeModel)
        Dim validateReply As ServerObjectReplyContext(Of Boolean)
        Dim tableName As String
        Dim sql As String
        Dim sortOrder As String
        Dim readCommand As SqliteCommand
        Dim ex As Exception

        validateReply = Me.ValidateLocalTable(UseMasterDatabase)

        If validateReply.Success = False Then
            reply.Success = False
            reply.ErrorContext = validateReply.ErrorContext
            Return reply
        End If

        tableName = "tblServiceType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        sql = ""

        sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by ServiceTypeDsc"
        End If

        sql = LookupSQL(UseMasterDatabase)

        ' Only the column name in this where clause differs from the other lookups. The Guid, the
        ' table qualifier and the sort order are applied the same way.
        sql = sql & " where EmailTemplateApplicationAccepted = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

        readCommand = New SqliteCommand(String.Format(sql, EmailTemplateApplicationAccepted), LocalDatabase.LocalDatabaseConnection)

        Using readCommand
            Try
                readCommand.CommandType = CommandType.Text
                Using rd = Await readCommand.ExecuteReaderAsync
                    Do While rd.Read
                        reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using
                Return reply

            Catch ex
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(readCommand)
                Return reply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Follows the same flow, filtering on EmailTemplateApplicationForApprovalSucesss. That column
    ''' name is used exactly as written in the where clause below, so it has to match the table's
    ''' column.
    ''' </summary>
    Public Async Function ServiceTypeLookupByEmailTemplateApplicationForApprovalSucesssAsync(
                        ByVal EmailTemplateApplicationForApprovalSucesss As Guid,
                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

        Dim reply As New ServerModelListReplyContext(Of LKServiceTypeModel)
        Dim validateReply As ServerObjectReplyContext(Of Boolean)
        Dim tableName As String
        Dim sql As String
        Dim sortOrder As String
        Dim readCommand As SqliteCommand
        Dim ex As Exception

        validateReply = Me.ValidateLocalTable(UseMasterDatabase)

        If validateReply.Success = False Then
            reply.Success = False
            reply.ErrorContext = validateReply.ErrorContext
            Return reply
        End If

        tableName = "tblServiceType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        sql = ""

        sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by ServiceTypeDsc"
        End If

        sql = LookupSQL(UseMasterDatabase)

        sql = sql & " where EmailTemplateApplicationForApprovalSucesss = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

        readCommand = New SqliteCommand(String.Format(sql, EmailTemplateApplicationForApprovalSucesss), LocalDatabase.LocalDatabaseConnection)

        Using readCommand
            Try
                readCommand.CommandType = CommandType.Text
                Using rd = Await readCommand.ExecuteReaderAsync
                    Do While rd.Read
                        reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using
                Return reply

            Catch ex
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(readCommand)
                Return reply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Follows the same flow, filtering on the application-rejected template column.
    ''' </summary>
    Public Async Function ServiceTypeLookupByEmailTemplateApplicationRejectedAsync(
                        ByVal EmailTemplateApplicationRejected As Guid,
                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

        Dim reply As New ServerModelListReplyContext(Of LKServiceTypeModel)
        Dim validateReply As ServerObjectReplyContext(Of Boolean)
        Dim tableName As String
        Dim sql As String
        Dim sortOrder As String
        Dim readCommand As SqliteCommand
        Dim ex As Exception

        validateReply = Me.ValidateLocalTable(UseMasterDatabase)

        If validateReply.Success = False Then
            reply.Success = False
            reply.ErrorContext = validateReply.ErrorContext
            Return reply
        End If

        tableName = "tblServiceType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        sql = ""

        sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by ServiceTypeDsc"
        End If

        sql = LookupSQL(UseMasterDatabase)

        sql = sql & " where EmailTemplateApplicationRejected = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

        ' String.Format runs before the command is built, so the command text already holds the
        ' literal Guid and no parameters are added.
        readCommand = New SqliteCommand(String.Format(sql, EmailTemplateApplicationRejected), LocalDatabase.LocalDatabaseConnection)

        Using readCommand
            Try
                readCommand.CommandType = CommandType.Text
                Using rd = Await readCommand.ExecuteReaderAsync
                    Do While rd.Read
                        reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using
                Return reply

            Catch ex
                ' Any exception from executing the command or reading rows ends here instead of
                ' reaching the caller, including one from a malformed query or an unknown column.
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(readCommand)
                Return reply
            End Try
        End Using

    End Function

End Class
