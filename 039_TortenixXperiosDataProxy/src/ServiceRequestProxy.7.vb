' Adds service request queries to the proxy. Three lookups build a table-qualified filter text and
' pass it to ServiceRequestLookupAsync, and one list is fetched through GetModelListAsync using a
' route and a parameter string. Two methods query tblServiceRequest directly through a
' DatabaseConnection and its Connection. Both skip rows whose Status is P, C or B. They report
' command failures through the reply's Success and ErrorContext rather than throwing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy

#Region "Methods"

    Public Async Function ServiceRequestLookupByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))

        ' The column is qualified with the table chosen here, so the filter matches whichever
        ' table UseMasterDatabase selects. The Guid is written in its default hyphenated form
        ' inside single quotes, as a text literal.
        Dim TableName As String = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{TableName}.ResourceGroup = '{ResourceGroup}'")

    End Function

    Public Async Function ServiceRequestLookupByServiceRequestAsync(ServiceRequest As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))

        Dim TableName As String = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        ' This follows the same pattern as the resource group lookup, keyed on the request's own
        ' Guid column.
        Return Await ServiceRequestLookupAsync($"{TableName}.ServiceRequest = '{ServiceRequest}'")

    End Function

    Public Async Function ServiceRequestLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        ' Unlike the two lookups above, there is no blank line here; the table choice is the same.
        Dim TableName As String = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{TableName}.ServiceType = '{ServiceType}'")

    End Function

    Public Async Function SelectWaitingBySchoolAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SelectWaitingBySchoolModel))
        ' The Guid is not quoted, so the string reads ContactID= followed by the hyphenated Guid.
        Dim ParameterString As String = $"ContactID={ContactID}"
        ' ConfigureAwait(False) lets the continuation resume without returning to the caller's
        ' captured context.
        Return Await GetModelListAsync(Of ServiceRequest_SelectWaitingBySchoolModel)("ServiceRequest/SelectWaitingBySchool", ParameterString).ConfigureAwait(False)
    End Function

    Public Async Function SelectTaskCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))

        Dim result As New ServerObjectReplyContext(Of Integer)

        Try
            Dim CMD_TEXT As String = "Select Count(*)
                                	From tblServiceRequest 
                                	Where Status Not In ('P','C','B')"

            Using conn As New DatabaseConnection

                Using cmd As New SqliteCommand(CMD_TEXT, conn.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        ' ExecuteScalarAsync returns the count as an Object, which is converted to
                        ' Integer when assigned to ReplyObject.
                        result.ReplyObject = Await cmd.ExecuteScalarAsync
                        Return result
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ' The command text is attached so the failing SQL can be seen alongside
                        ' the exception details.
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return result
                    End Try
                End Using

            End Using

        Catch ex As Exception
            ' No command exists on this path, so only the exception and method name are recorded.
            result.Success = False
            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        End Try

        ' This is reached only when opening the connection or building the command throws. The
        ' result is then marked as failed and carries the error context.
        Return result

    End Function

    Public Async Function SelectTasksAsync() As Task(Of ServerModelListReplyContext(Of ServiceRequest_TaskModel))

        Dim result As New ServerModelListReplyContext(Of ServiceRequest_TaskModel)

        Dim CMD_TEXT As String = "select  ServiceRequest,
                                        ContactName,
		                                ServiceTypeDsc,
		                                RequestDate,
		                                Status,
                                        ServiceTypeCategory
	                            from tblServiceRequest
	                            inner join tblContact on ContactID=VenueID
	                            inner join tblServiceType on tblServiceType.ServiceType=tblServiceRequest.ServiceType
	                            where Status not in ('P','C','B')"

        ' No Try surrounds the connection, so an error while opening it reaches the caller as an
        ' exception rather than a failed reply.
        Using conn As New DatabaseConnection

            Using cmd As New SqliteCommand(CMD_TEXT, conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync

                        Do While rdr.Read
                            ' ServiceRequest is read as text and parsed. A malformed value throws
                            ' and lands in the Catch below. The other columns are assigned
                            ' straight from the reader's Object values.
                            Dim model As New ServiceRequest_TaskModel With
                                    {.ID = Guid.Parse(CStr(rdr("ServiceRequest"))),
                                     .ContactName = rdr("ContactName"),
                                     .ServiceTypeDsc = rdr("ServiceTypeDsc"),
                                     .RequestDate = rdr("RequestDate"),
                                     .Status = rdr("Status"),
                                     .ServiceTypeCategory = rdr("ServiceTypeCategory")}
                            result.ModelList.Add(model)

                        Loop
                    End Using
                    ' The return comes after the reader's Using block, so the reader is closed
                    ' before the reply goes back.
                    Return result

                Catch ex As Exception
                    ' Rows added before a failure stay in ModelList, so callers must check Success
                    ' before trusting the list.
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return result
                End Try
            End Using

        End Using

    End Function

#End Region

End Class
