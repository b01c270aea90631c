' Adds teacher lookups and DBS-information queries to the partial teacher proxy. The two lookup
' methods turn their arguments into a filter expression and hand it to TeacherLookupAsync, which
' runs the query. Before that, each text value has every single quote doubled. The two DBS queries
' open a DatabaseConnection and run SQL text held by the class against SQLite. Each row goes
' through a reader helper into the reply's model list. On any exception they mark that same reply
' unsuccessful, attach error context and a description of the command, and return it instead of
' throwing.
Imports System.Data.Common
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json
Imports System.Reflection
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

#Region "Methods"

    ''' <summary>
    ''' Teacher Lookup model, matched based on a specific Work Email address.
    ''' </summary>
    ''' <param name="WorkEmail">Matching Teacher Email address.</param>
    Public Async Function TeacherLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKTeacherModel))
        ' WorkEmail comes from the joined tblContact, which the teacher table does not share,
        ' so it is left unqualified.
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")

        ' Only placeholder {1} appears in the format string, so Table at {0} never reaches the
        ' filter. Doubling quotes turns O'Brien into O''Brien, which keeps the whole value inside
        ' one quoted literal.
        Return Await Me.TeacherLookupAsync(String.Format(
                                    "WorkEmail = '{1}'",
                                       Table,
                                       Replace(WorkEmail, "'", "''")
                                    ))

    End Function

    ''' <summary>
    ''' Teacher Lookup model, matched based on a specific Contact Name.
    ''' </summary>
    ''' <param name="ContactName">Matching contact name.</param>
    Public Async Function TeacherLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKTeacherModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")

        ' Every one of the six fields must match exactly for a teacher to be returned.
        ' Individual is stored as 0 or 1, so it is compared as a number.
        Return Await Me.TeacherLookupAsync(String.Format(
                                       "Individual = {0} And ContactName = '{1}' And FirstName = '{2}' And LastName = '{3}' And Email = '{4}' And FinanceEmail = '{5}'",
                                       If(Individual, 1, 0),
                                       Replace(ContactName, "'", "''"),
                                       Replace(FirstName, "'", "''"),
                                       Replace(LastName, "'", "''"),
                                       Replace(Email, "'", "''"),
                                       Replace(FinanceEmail, "'", "''")
                                    ))

    End Function

    ''' <summary>
    ''' Runs the DBS query with no parameters and returns every row it yields. If there are no rows,
    ''' the reply has an empty model list and no error context.
    ''' </summary>
    Public Async Function SelectLookupTeacherDBSInfoAsync() As Task(Of ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel))
        Dim RC As New ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel)()
        Dim SQL As String = Me.sql_Teacher_SelectTeacherDBSInfo

        ' The Using blocks dispose the connection and the command on every return path. That
        ' includes the return from the Catch, because the Try sits inside both blocks.
        Using Conn As New DatabaseConnection
            Using Comm As New Microsoft.Data.Sqlite.SqliteCommand(SQL, Conn.Connection)
                Try
                    Comm.CommandType = CommandType.Text

                    Using Reader As Microsoft.Data.Sqlite.SqliteDataReader = Await Comm.ExecuteReaderAsync
                        ' Each row is read by ReadDBSLookup while the reader is still open. If a
                        ' later row fails, the rows already added stay in ModelList in the reply
                        ' returned by the Catch.
                        While Reader.Read
                            Dim Teacher As Teacher_SelectTeacherDBSInfoModel = Me.ReadDBSLookup(Reader)

                            RC.ModelList.Add(Teacher)

                        End While
                    End Using

                    Return RC

                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' The failing command is documented as well as the exception. Comm is still in
                    ' scope here because the Try is nested inside its Using.
                    RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)

                    Return RC

                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same flow as the unfiltered query, but the rows are limited by venue and academic year. Rows
    ''' are mapped with ReadDBSLookupForVenue instead of ReadDBSLookup.
    ''' </summary>
    Public Async Function SelectLookupTeacherDBSInfoForVenueAsync(VenueContactID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel))
        Dim RC As New ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel)()
        Dim SQL As String = Me.sql_Teacher_SelectTeacherDBSInfoForVenue

        Using Conn As New DatabaseConnection
            Using Comm As New Microsoft.Data.Sqlite.SqliteCommand(SQL, Conn.Connection)
                Try
                    Comm.CommandType = CommandType.Text

                    ' Both Guids are bound as text, in the default ToString form: 36 characters
                    ' with hyphens. They are not bound as binary values.
                    Comm.Parameters.AddWithValue("@VenueContactID", VenueContactID.ToString)
                    Comm.Parameters.AddWithValue("@AcademicYear", AcademicYear.ToString)

                    Using Reader As Microsoft.Data.Sqlite.SqliteDataReader = Await Comm.ExecuteReaderAsync
                        While Reader.Read
                            Dim Teacher As Teacher_SelectTeacherDBSInfoModel = Me.ReadDBSLookupForVenue(Reader)

                            RC.ModelList.Add(Teacher)

                        End While
                    End Using

                    Return RC

                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)

                    Return RC

                End Try
            End Using
        End Using
    End Function

#End Region

End Class
