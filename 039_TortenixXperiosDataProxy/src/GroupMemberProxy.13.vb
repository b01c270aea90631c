' Reads and changes group-member data in two ways. Two methods query the local SQLite tables
' directly for withdrawal requests, which are rows with Status 'R' that are not flagged
' RecordDeleted. On any exception they return the reply with Success set to False and an error
' context that holds the failing command. The remaining methods build a filter or a query-string
' style parameter string and pass it to an inherited helper, whose reply they return as is.
Imports System.Data.Common
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks


Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Count(*) always yields one row, so the scalar is never empty; if the query fails,
    ''' ReplyObject keeps its default value.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))
        Dim ctx As ServerObjectReplyContext(Of Integer) = New ServerObjectReplyContext(Of Integer)

        ' The vbTab separators act as ordinary whitespace to SQLite, so they only keep the clauses
        ' apart.
        Dim SQL As String = "Select" & vbTab & "Count(*) " & vbTab & "from tblGroupMember " & vbTab & "where Status = 'R' and tblGroupMember.RecordDeleted = 0 " ' <-- First line MUST have a space at the end

        Using con As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, con.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Dim obj = Await cmd.ExecuteScalarAsync
                    ' SQLite returns the count as a 64-bit integer, and CInt narrows it to
                    ' Integer.
                    ctx.ReplyObject = CInt(obj)
                    Return ctx
                Catch ex As Exception
                    ctx.Success = False
                    ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This runs inside the Using blocks, so cmd has not been disposed yet when its
                    ' SQL is recorded for diagnosis.
                    ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ctx
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Each pending withdrawal becomes one task model carrying the pupil's name from tblContact and
    ''' the group description from tblGroup; the inner joins drop requests whose group or contact
    ''' row is missing.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))
        Dim ctx As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)

        Dim SQL As String = "Select" & vbTab & "tblGroupMember.GroupMemberID,        LeaveRequestDate, " & vbTab & vbTab & "FirstName,        LastName,        GroupDsc,        tblGroup.GroupID " & vbTab & "from tblGroupMember " & vbTab & "inner join tblGroup on tblGroupMember.GroupID = tblGroup.GroupID    inner join tblContact on tblGroupMember.PupilID = tblContact.ContactID " & vbTab & "where Status = 'R' and tblGroupMember.RecordDeleted = 0"
        Using con As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, con.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ' IDs are stored as text and parsed into Guids. A NULL column or
                            ' unparsable ID throws here, and the catch returns Success False while
                            ' ModelList still holds the rows added before the failure.
                            Dim m As WithdrawalRequest_TaskModel = New WithdrawalRequest_TaskModel With {
                                .PupilActivityType = WithdrawalRequest_TaskModel.PupilActivityTypeEnum.GroupMembership,
                                .ID = Guid.Parse(CStr(rdr("GroupMemberID"))),
                                .LeaveRequestDate = CDate(rdr("LeaveRequestDate")),
                                .PupilFirstName = CStr(rdr("FirstName")),
                                .PupilLastName = CStr(rdr("LastName")),
                                .PupilActivityDsc = CStr(rdr("GroupDsc")),
                                .PupilActivityID = Guid.Parse(CStr(rdr("GroupID")))
                                                    }
                            ctx.ModelList.Add(m)
                        End While
                    End Using
                    Return ctx
                Catch ex As Exception
                    ctx.Success = False
                    ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ctx
                End Try
            End Using
        End Using
    End Function

    Public Async Function GroupMemberLookupWaitingAsync() As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        ' The status filter is qualified with the table chosen by UseMasterDatabase. For example,
        ' False gives "tblGroupMember.Status in ('W','L')".
        Dim b As Boolean = UseMasterDatabase
        Return Await GroupMemberLookupAsync(If(b, "tblGroupMemberMaster", "tblGroupMember") & ".Status in ('W','L')")
    End Function

    Public Async Function GetGroupMemberModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim Params As String
        ' Booleans format as True/False, so the defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Params = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelList", Params).ConfigureAwait(False)
    End Function

    Public Async Function ProcessGroupMemberProgressionAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
        Dim Params As String
        Params = String.Format("InTestMode={0}", InTestMode)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await PostAsync("GroupMember/ProcessGroupMemberProgression", Params).ConfigureAwait(False)
    End Function


    Public Async Function GetGroupMemberModelAsync(GroupMemberID As Guid) As Task(Of ServerModelReplyContext(Of GroupMemberModel))
        Dim Params As String
        ' A Guid formats in its default hyphenated 36-character form, and that text is the value
        ' passed as GroupMemberID.
        Params = String.Format("GroupMemberID={0}", GroupMemberID)
        Return Await GetModelAsync(Of GroupMemberModel)("GroupMember", Params).ConfigureAwait(False)
    End Function


End Class
