' Wraps the inherited base proxy's list, get and update calls for function log records by passing
' a fixed route and a query string built from the arguments. The update methods clear change
' tracking on the sent models only when the server reply reports success, so a failed save keeps
' its pending changes for a retry.
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy


Public Class FunctionLogProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Unlike the constructor below, this one sets the API key and defaults to the unauthorised API
    ''' service.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' The API key is left unassigned here, and the unauthorised service is off unless requested.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetFunctionLogListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of FunctionLogModel))
        ' Offset and Take page the results, so Offset=20 and Take=10 asks for the third page of
        ' ten; the Boolean interpolates as True or False.
        Return Await GetListAsync(Of FunctionLogModel)("FunctionLog/GetFunctionLogList", $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}").ConfigureAwait(False)
    End Function

    Public Async Function GetFunctionLogAsync(FunctionLogID As Guid) As Task(Of ServerModelReplyContext(Of FunctionLogModel))
        Return Await GetAsync(Of FunctionLogModel)("FunctionLog", $"FunctionLogID={FunctionLogID}").ConfigureAwait(False)
    End Function

    Public Async Function GetFunctionLogByUserIDAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of FunctionLogModel))
        Return Await GetListAsync(Of FunctionLogModel)("FunctionLog/GetFunctionLogByUserID", $"UserID={UserID}").ConfigureAwait(False)
    End Function

    Public Async Function UpdateFunctionLogAsync(FunctionLogModel As FunctionLogModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await UpdateAsync("FunctionLog", FunctionLogModel).ConfigureAwait(False)
        If rc.Success Then FunctionLogModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdateFunctionLogListAsync(FunctionLogModels As List(Of FunctionLogModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new reply without calling the server.
        If FunctionLogModels.Count <= 0 Then Return New ServerReplyContext()
        ' Only added, modified or deleted models are sent, so a list of unchanged models still
        ' calls UpdateListAsync with an empty list.
        Dim SelectedModels As List(Of FunctionLogModel) = FunctionLogModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
        Dim rc As ServerReplyContext = Await UpdateListAsync("FunctionLog", SelectedModels).ConfigureAwait(False)
        If rc.Success Then
            For Each FunctionLogModel As FunctionLogModel In SelectedModels
                FunctionLogModel.AcceptAllChanges()
            Next
        End If
        Return rc
    End Function

End Class
