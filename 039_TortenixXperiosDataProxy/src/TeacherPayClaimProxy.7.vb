' Wraps the server's teacher pay claim routes. Each call sends a TeacherID or a processed date as
' a query string to the base proxy's list or post helpers and returns the reply context. One
' exception reads distinct processed dates straight from a local SQLite table, and it reports
' failures inside its reply instead of throwing them.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy


    Public Async Function SelectPayClaimAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimModel))
        ' The Guid is written in its default hyphenated form, so the server must parse that form.
        Dim QueryString As String = String.Format("TeacherID={0}", TeacherID)
        Return Await MyBase.GetModelListAsync(Of TeacherPayClaim_SelectPayClaimModel)("TeacherPayClaim/SelectPayClaim", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function DeleteTeacherPayClaimAsync(ByVal TeacherID As Guid) As Task(Of ServerReplyContext)
        Dim QueryString As String = String.Format("TeacherID={0}", TeacherID)
        ' Delete and submit share the same query shape and differ only in route.
        Return Await MyBase.PostAsync("TeacherPayClaim/DeleteTeacherPayClaim", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function SubmitTeacherPayClaimAsync(ByVal TeacherID As Guid) As Task(Of ServerReplyContext)
        Dim QueryString As String = String.Format("TeacherID={0}", TeacherID)
        Return Await MyBase.PostAsync("TeacherPayClaim/SubmitTeacherPayClaim", QueryString).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Returns the distinct non-null processed dates for one teacher, newest first, from local
    ''' SQLite rather than the server.
    ''' </summary>
    Public Async Function TeacherPayClaimLookupDistinctPayClaimProcessedAsync(ByVal TeacherID As Guid) As Task(Of ServerObjectListReplyContext(Of Date))
        ' Reply Context
        Dim ReplyContext As New ServerObjectListReplyContext(Of Date)

        ' Prepare for database connection
        Using Connection As New DatabaseConnection
            ' Prepare the sql command
            Dim SQL As String = "Select Distinct PayClaimProcessed from tblTeacherPayClaim where TeacherID=@TeacherID and PayClaimProcessed is not null " + " order by PayClaimProcessed desc"

            ' Make SQL command
            Using Command As New SqliteCommand(SQL, Connection.Connection)
                Try
                    ' Execute Command
                    Command.CommandType = Data.CommandType.Text
                    ' The ID is bound as text, so the stored TeacherID values must match
                    ' Guid.ToString's lowercase hyphenated form to match.
                    Command.Parameters.AddWithValue("@TeacherID", TeacherID.ToString)

                    ' Load into dataset
                    Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
                        While Reader.Read
                            ' The column value arrives as Object and is converted to Date when
                            ' added to the list.
                            ReplyContext.ObjectList.Add(Reader("PayClaimProcessed"))
                        End While
                    End Using

                Catch Exp As Exception
                    ' If the reader fails midway, rows read before the failure stay in ObjectList
                    ' alongside the error.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Exp, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' Records the command text and parameters so a failed query can be reproduced.
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        End Using

        Return ReplyContext
    End Function


    Public Async Function SelectPayProcessedDatesAsync() As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayProcessedDatesModel))
        ' No filter is sent, so the route receives an empty query string.
        Dim QueryString As String = String.Format("")
        Return Await MyBase.GetModelListAsync(Of TeacherPayClaim_SelectPayProcessedDatesModel)("TeacherPayClaim/SelectPayProcessedDates", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function SelectProcessedClaimsAsync(ByVal PayProcessedDate As Date) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectProcessedClaimsModel))
        ' The date is converted to UTC and sent with milliseconds and a literal Z. For example,
        ' local 14:30:00 at UTC+2 becomes 12:30:00.000Z, and a Kind of Unspecified is treated as
        ' local.
        Dim QueryString As String = String.Format("PayProcessedDate={0}", PayProcessedDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await MyBase.GetModelListAsync(Of TeacherPayClaim_SelectProcessedClaimsModel)("TeacherPayClaim/SelectProcessedClaims", QueryString).ConfigureAwait(False)
    End Function



End Class
