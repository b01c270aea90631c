' Reads pupil-related records from the local SQLite database. One method finds non-deleted pupil
' lookup records by work email, reading the master table when asked, and the other loads potential
' payer contacts for a pupil. Both create a reply context, run a parameterised reader and map each
' row into the reply's model list. On an exception they set Success to False and attach the error
' details together with a description of the failing command.
Option Explicit On
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite


Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

    ' Handles Pupil CRUD actions & retrieval actions

#Region "Lookups"


    Public Async Function PupilLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        ' ---------------------------------------------------------------------
        '   Standard Lookup method to retrieve a list of pupil lookup records based
        '  on email address.  Note could return more than one item (e.g. 16-18 and 18+)
        ' Also checks RecordDeleted flag.
        ' ---------------------------------------------------------------------
        Dim ReplyContext As New ServerModelListReplyContext(Of LKPupilModel)
        ' The table is checked before any SQL is built; if the check fails, its error context is
        ' returned and the database is never queried.
        Dim confirmTableReply = ValidateLocalTable(UseMasterDatabase)
        If Not confirmTableReply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = confirmTableReply.ErrorContext
            Return ReplyContext
        End If
        Dim TableName As String = "tblPupil"
        ' With UseMasterDatabase set to True the name becomes "tblPupilMaster", so the
        ' deleted-flag filter and the default sort name the master table.
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim sql As String = ""
        Dim SortOrder = GetLookupListSortOrder()
        ' When no sort order is configured, the results are sorted by pupil number, for example
        ' "order by tblPupil.PupilNo".
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilNo"
        sql = LookupSQL(UseMasterDatabase)
        ' Soft-deleted rows are excluded, and several rows can still match one email, so callers
        ' must expect a list.
        sql = sql & " where (WorkEmail = @WorkEmail) and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using command As New SqliteCommand(sql, LocalDatabaseConnection)
            Try
                command.CommandType = CommandType.Text
                ' A Nothing email is bound as an empty string, so the parameter is never left
                ' without a value.
                command.Parameters.AddWithValue("@WorkEmail", If(WorkEmail, String.Empty))
                Using sqlDataReader As SqliteDataReader = Await command.ExecuteReaderAsync
                    While sqlDataReader.Read
                        ReplyContext.ModelList.Add(ReadLookup(sqlDataReader))
                    End While
                End Using
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' The command text and parameters are stored with the error so the failing query
                ' can be examined.
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                Return ReplyContext
            End Try
        End Using
    End Function


#End Region


#Region "Contacts"

    Public Async Function LoadPotentialPayersAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' ---------------------------------------------------------------------
        '   Standard Lookup method to retrieve a list of contact record for potential payers for pupil.
        ' ---------------------------------------------------------------------
        Dim ReplyContext As New ServerModelListReplyContext(Of ContactModel)
        ' Creating the list here means callers always get a list, even when no rows are read.
        ReplyContext.ModelList = New List(Of ContactModel)
        Using command As New SqliteCommand(sql_SelectPotentialPayers, LocalDatabaseConnection)
            Try
                command.CommandType = CommandType.Text
                ' The Guid argument is bound, as a string, to the @PupilID parameter that
                ' sql_SelectPotentialPayers expects.
                command.Parameters.AddWithValue("@PupilID", ContactID.ToString)
                Using sqlDataReader As SqliteDataReader = Await command.ExecuteReaderAsync
                    While sqlDataReader.Read
                        Dim Contact As New Models.ContactModel
                        ' A DBNull in any mapped column makes the conversion throw; the catch then
                        ' marks the reply as failed, but the contacts already added stay in the
                        ' list.
                        Contact.ContactID = Guid.Parse(CStr(sqlDataReader.Item("ContactID")))
                        Contact.Individual = CBool(sqlDataReader.Item("Individual"))
                        Contact.ContactName = CStr(sqlDataReader.Item("ContactName"))
                        Contact.FirstName = CStr(sqlDataReader.Item("FirstName"))
                        Contact.LastName = CStr(sqlDataReader.Item("LastName"))
                        Contact.ContactCategory = CInt(sqlDataReader.Item("ContactCategory"))
                        ReplyContext.ModelList.Add(Contact)
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
            End Try
        End Using
        ' A single return after the Using block serves both the success path and the failure path.
        Return ReplyContext


    End Function





#End Region


End Class
