' Part of EventDelegateProxy that reads event delegate data in three ways. It builds filter
' conditions and passes them to EventDelegateLookupAsync, runs SQLite queries for delegates with
' status 'R', and requests a paged model list through GetModelListAsync. The lookup methods pick
' the master or regular table from UseMasterDatabase and pass on only a condition string. Both
' SQLite methods open their own DatabaseConnection per call and report failure through Success and
' ErrorContext on the reply instead of throwing.
Imports System.Reflection
Imports Azure.Storage
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Microsoft.Data.Sqlite

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    Public Async Function EventDelegateLookupBySubsidyAsync(ByVal Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        ' Qualifying the column with the chosen table name keeps the condition unambiguous if the
        ' lookup query joins other tables; the Guid is written in its default hyphenated form
        ' inside quotes, so it is compared as text.
        Dim t As String = If(UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")

        Dim s As String = String.Format("{0}.Subsidy = '{1}'", t, Subsidy)
        Return Await EventDelegateLookupAsync(s)
    End Function

    Public Async Function EventDelegateLookupByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim t As String = If(UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Dim s As String = String.Format("{0}.VATCode = '{1}'", t, VATCode)
        Return Await EventDelegateLookupAsync(s)
    End Function

    Public Async Function EventDelegateLookupByInvoiceTransIDEventIDAsync(ByVal InvoiceTransID As Guid, ByVal EventID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim t As String = If(UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' The table name is concatenated into the format string, so only {0} and {1} are
        ' placeholders; with UseMasterDatabase False this yields tblEventDelegate.InvoiceTransID =
        ' '…' And tblEventDelegate.EventID = '…'.
        Dim s As String = String.Format(t & ".InvoiceTransID = '{0}' And " & t & ".EventID = '{1}'", InvoiceTransID, EventID)
        Return Await EventDelegateLookupAsync(s)
    End Function

    ''' <summary>
    ''' Counts the event delegates with a pending withdrawal request
    ''' </summary>
    ''' <returns></returns>
    Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))

        Dim retVal As New ServerObjectReplyContext(Of Integer)

        ' This reads tblEventDelegate only, whatever UseMasterDatabase is set to; the tabs only
        ' separate the keywords.
        Dim s As String = "Select" & vbTab & "Count(*) " & vbTab & "from tblEventDelegate " & vbTab & "where Status = 'R' "

        Using cn As New DatabaseConnection

            Using cmd As New SqliteCommand(s, cn.Connection)

                Try

                    cmd.CommandType = System.Data.CommandType.Text
                    ' SQLite returns Count(*) as a 64-bit integer object, so CInt narrows it, and
                    ' a count beyond Integer range would throw into the Catch below.
                    Dim x = Await cmd.ExecuteScalarAsync
                    retVal.ReplyObject = CInt(x)

                    Return retVal
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' Attaching the documented command lets the caller see the exact SQL that
                    ' failed.
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return retVal
                End Try
            End Using
        End Using

    End Function

    Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))

        Dim retVal As New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)

        ' The inner joins drop any delegate whose EventID has no tblEvent row or whose PupilID has
        ' no tblContact row; Status is unqualified and resolves to the delegate's column.
        Dim s As String = "Select" & vbTab & "tblEventDelegate.EventDelegate,        LeaveRequestDate, " & vbTab & vbTab & "FirstName,        LastName,        EventDsc,        tblEvent.EventID " & vbTab & "from tblEventDelegate " & vbTab & "inner join tblEvent on tblEventDelegate.EventID = tblEvent.EventID    inner join tblContact on tblEventDelegate.PupilID = tblContact.ContactID " & vbTab & "where Status = 'R' "

        Using cn As New DatabaseConnection

            Using cmd As New SqliteCommand(s, cn.Connection)

                Try

                    cmd.CommandType = System.Data.CommandType.Text
                    Using dr = Await cmd.ExecuteReaderAsync
                        Do While dr.Read
                            ' Each result row becomes one task tagged as an Event activity.
                            Dim m As New WithdrawalRequest_TaskModel With {.PupilActivityType = WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Event}
                            ' Guid.Parse throws on malformed text, which jumps to the Catch; rows
                            ' added before that stay in ModelList while Success becomes False.
                            m.ID = Guid.Parse(dr("EventDelegate"))
                            m.LeaveRequestDate = dr("LeaveRequestDate")
                            m.PupilFirstName = dr("FirstName")
                            m.PupilLastName = dr("LastName")
                            m.PupilActivityDsc = dr("EventDsc")
                            m.PupilActivityID = Guid.Parse(dr("EventID"))

                            retVal.ModelList.Add(m)
                        Loop
                    End Using

                    Return retVal
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return retVal
                End Try
            End Using
        End Using

    End Function

    Public Async Function GetEventDelegateModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' Booleans format as True or False, so the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) resumes without returning to the caller's synchronization context.
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelList", args).ConfigureAwait(False)
    End Function

End Class
