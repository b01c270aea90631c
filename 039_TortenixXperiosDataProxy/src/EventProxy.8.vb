' Looks up events and fetches event models. The lookup and the next-code query run SQL on the
' local SQLite connection, and UseMasterDatabase picks tblEventMaster or tblEvent. The other
' methods build name=value parameter strings and pass them, with a route, to the base
' GetModelAsync or GetModelListAsync.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    Public Async Function EventLookupByEventCodeAsync(EventCode As String) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Dim vTableDescriptor As String = If(Me.UseMasterDatabase, "tblEventMaster", "tblEvent")
        ' Doubling single quotes keeps the code inside the SQL literal, so O'Brien becomes
        ' 'O''Brien' and the filter is passed to EventLookupAsync.
        Return Await EventLookupAsync($"{vTableDescriptor}.EventCode = '{EventCode?.Replace("'", "''")}'")

    End Function

    Public Async Function EventNextCodeAsync() As Task(Of ServerReplyContext)

        Dim vResult As New ServerReplyContext
        Dim vTableDescriptor As String = If(Me.UseMasterDatabase, "tblEventMaster", "tblEvent")
        Using vConnection As New DatabaseConnection
            ' This takes the number before the first hyphen of each hyphenated code, takes the
            ' largest and adds one, so "1000042-A" gives 1000043. When no code has a hyphen,
            ' ifnull supplies 1000000 and the result is 1000001.
            Using vCommand As New SqliteCommand($"select ifnull(max(Cast(substr(EventCode,1,instr(EventCode,'-')-1) as decimal)),1000000)+1 from {vTableDescriptor} where EventCode like '%-%'", vConnection.Connection)
                Try
                    vCommand.CommandType = Data.CommandType.Text
                    Dim vNextCode = Await vCommand.ExecuteScalarAsync()
                    ' The decimal scalar is converted with CInt and returned in ResultInformation;
                    ' Success is not set on this path.
                    vResult.ResultInformation = CInt(vNextCode)
                    Return vResult
                Catch ex As Exception
                    vResult.Success = False
                    vResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ' The failing command is recorded through DocumentSQLiteCommand so the error
                    ' context shows the SQL that was run.
                    vResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vCommand)
                    Return vResult
                End Try
            End Using
        End Using

    End Function

    Public Async Function GetEventModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of EventModel))

        ' The paging values are sent as query-string pairs, and Take defaults to 10000 rows.
        Dim vParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelList", vParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelAsync(ByVal EventID As Guid, EventDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of EventModel))

        ' EventDependantsMask is passed through unchanged with the event's Guid.
        Dim vParameters = $"EventID={EventID}&EventDependantsMask={EventDependantsMask}"
        Return Await Me.GetModelAsync(Of EventModel)("Event", vParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByAcademicYearAsync(AcademicYear As Guid, EventDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of EventModel))

        Dim vParameters = $"AcademicYear={AcademicYear}&EventDependantsMask={EventDependantsMask}"
        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByAcademicYear", vParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByActivityCancelReasonAsync(ActivityCancelReason As Guid, EventDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of EventModel))

        Dim vParameters = $"ActivityCancelReason={ActivityCancelReason}&EventDependantsMask={EventDependantsMask}"
        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByActivityCancelReason", vParameters).ConfigureAwait(False)

    End Function

End Class
