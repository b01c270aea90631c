' Reads audition lookup rows from the local SQLite database, filtered by service type, VAT code or
' audition code, and works out the next numeric audition code. Each lookup first checks the table
' through ValidateLocalTable. It then builds its SQL from LookupSQL, a filter, a RecordDeleted=0
' condition and a sort clause, and maps every row through ReadLookup into the reply's ModelList.
' UseMasterDatabase switches both the base SQL and the table name used in the filter. Errors are
' not thrown; they come back as a reply with Success false and an ErrorContext that carries the
' command text.
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix.Core
Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

#Region "Lookup"

    ''' <summary>
    ''' Returns non-deleted lookup rows whose ServiceType equals the given Guid, which String.Format
    ''' writes into the quoted {0} slot in its default text form.
    ''' </summary>
    Public Async Function AuditionLookupByServiceTypeAsync(ServiceType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionModel))
        Dim _ServerReply As New ServerModelListReplyContext(Of LKAuditionModel)
        ' If the table check fails, the method returns at once with that check's ErrorContext and
        ' runs no query.
        Dim _validateTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateTable.Success Then
            _ServerReply.Success = False
            _ServerReply.ErrorContext = _validateTable.ErrorContext
            Return _ServerReply
        End If
        Dim TortenixTable As String = "tblAudition"
        ' With UseMasterDatabase true the name becomes tblAuditionMaster, so the RecordDeleted
        ' column is qualified with the master table name whenever the master base SQL is
        ' requested.
        If UseMasterDatabase = True Then TortenixTable &= "Master"
        Dim SQLCommandString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort order falls back to sorting by AuditionDsc.
        If _sortOrder = "" Then _sortOrder = "order by AuditionDsc"
        SQLCommandString = LookupSQL(UseMasterDatabase)
        SQLCommandString = SQLCommandString & " where ServiceType = '{0}' and " & TortenixTable & ".RecordDeleted=0 " & _sortOrder
        Using _cmd As New SqliteCommand(String.Format(SQLCommandString, ServiceType),
                                        LocalDatabase.LocalDatabaseConnection)
            Try
                _cmd.CommandType = CommandType.Text
                ' Rows are added in reader order; a query with no matches leaves ModelList empty
                ' and does not set Success to false.
                Using _reader As SqliteDataReader = Await _cmd.ExecuteReaderAsync
                    Do While _reader.Read()
                        _ServerReply.ModelList.Add(ReadLookup(_reader))
                    Loop

                    Return _ServerReply
                End Using
            Catch ex As Exception
                ' Any exception from executing the command or from ReadLookup becomes a failed
                ' reply; DocumentSQLiteCommand adds the command's details so the failing SQL can
                ' be inspected.
                _ServerReply.Success = False
                _ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                _ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_cmd)
                Return _ServerReply
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Follows the same steps as the service type lookup, but filters on VATCode instead.
    ''' </summary>
    Public Async Function AuditionLookupByVATCodeAsync(VATCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionModel))
        Dim _ServerReply As New ServerModelListReplyContext(Of LKAuditionModel)
        Dim _validateTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateTable.Success Then
            _ServerReply.Success = False
            _ServerReply.ErrorContext = _validateTable.ErrorContext
            Return _ServerReply
        End If
        Dim TortenixTable As String = "tblAudition"
        If UseMasterDatabase = True Then TortenixTable &= "Master"
        Dim SQLCommandString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        If _sortOrder = "" Then _sortOrder = "order by AuditionDsc"
        SQLCommandString = LookupSQL(UseMasterDatabase)
        SQLCommandString = SQLCommandString & " where VATCode = '{0}' and " & TortenixTable & ".RecordDeleted=0 " & _sortOrder
        Using _cmd As New SqliteCommand(String.Format(SQLCommandString, VATCode),
                                        LocalDatabase.LocalDatabaseConnection)
            Try
                _cmd.CommandType = CommandType.Text
                Using _reader As SqliteDataReader = Await _cmd.ExecuteReaderAsync
                    Do While _reader.Read()
                        _ServerReply.ModelList.Add(ReadLookup(_reader))
                    Loop

                    Return _ServerReply
                End Using
            Catch ex As Exception
                _ServerReply.Success = False
                _ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                _ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_cmd)
                Return _ServerReply
            End Try
        End Using
    End Function

#End Region

    Public Async Function AuditionLookupByAuditionCodeAsync(AuditionCode As String,
                                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionModel))
        Dim _ServerReply As New ServerModelListReplyContext(Of LKAuditionModel)
        Dim _validateTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateTable.Success Then
            _ServerReply.Success = False
            _ServerReply.ErrorContext = _validateTable.ErrorContext
            Return _ServerReply
        End If
        Dim TortenixTable As String = "tblAudition"
        If UseMasterDatabase = True Then TortenixTable &= "Master"
        Dim SQLCommandString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        If _sortOrder = "" Then _sortOrder = "order by AuditionDsc"
        SQLCommandString = LookupSQL(UseMasterDatabase)
        SQLCommandString = SQLCommandString & " where (AuditionCode = @AuditionCode) and " & TortenixTable & ".RecordDeleted=0 " & _sortOrder
        Using _cmd As New SqliteCommand(String.Format(SQLCommandString, AuditionCode),
                                        LocalDatabase.LocalDatabaseConnection)
            Try
                _cmd.CommandType = CommandType.Text
                ' A Nothing code is bound as an empty string, so it only matches rows whose
                ' AuditionCode is empty.
                _cmd.Parameters.AddWithValue("@AuditionCode", If(AuditionCode, ""))
                Using _reader As SqliteDataReader = Await _cmd.ExecuteReaderAsync
                    Do While _reader.Read()
                        _ServerReply.ModelList.Add(ReadLookup(_reader))
                    Loop

                    Return _ServerReply
                End Using
            Catch ex As Exception
                _ServerReply.Success = False
                _ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                _ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_cmd)
                Return _ServerReply
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Takes the largest number before the first hyphen among codes that contain a hyphen, then
    ''' adds one. For example, codes 1000005-A and 1000012-B give 1000013, and with no hyphenated
    ''' codes the result is 1000000+1 = 1000001. This method reads only tblAudition, never the
    ''' master table.
    ''' </summary>
    Public Async Function AuditionNextCodeAsync() As Task(Of ServerReplyContext)
        Dim _ServerReply As New ServerReplyContext
        Using cmd As New SqliteCommand(
            "select ifnull(max(Cast(substr(AuditionCode,1,instr(AuditionCode,'-')-1) as decimal)),1000000)+1 " &
            "from tblAudition where AuditionCode like '%-%'",
            LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' The scalar result is converted to Integer implicitly, and the number is returned
                ' as text in ResultInformation instead of as a model.
                Dim _result As Integer = Await cmd.ExecuteScalarAsync
                _ServerReply.ResultInformation = CStr(_result)
                Return _ServerReply
            Catch ex As Exception
                _ServerReply.Success = False
                _ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                _ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return _ServerReply
            End Try
        End Using
    End Function

End Class
