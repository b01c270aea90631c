' Wraps the server's SMSPurchaseLog routes for SMS purchase log models, building query strings and
' handing the calls to the inherited Get and Update helpers. Reads return reply contexts holding
' one model or a list. Writes send models and, only on success, accept their local changes so
' their tracking flags reset. Constructors set the inherited API key and flags before any call.
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class SMSPurchaseLogProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


    Public Async Function GetSMSPurchaseLogModelListAsync(Optional IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SMSPurchaseLogModel))
        ' Booleans format as "True" or "False", so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetModelListAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog/GetSMSPurchaseLogModelList", Args).ConfigureAwait(False)

    End Function


    Public Async Function GetSMSPurchaseLogModelAsync(ByVal TransID As Guid) As Task(Of ServerModelReplyContext(Of SMSPurchaseLogModel))
        Dim Args As String = String.Format("TransID={0}", TransID)

        ' The single-model read uses the bare "SMSPurchaseLog" route with TransID, unlike the list
        ' reads.
        Return Await GetModelAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog", Args).ConfigureAwait(False)

    End Function


    Public Async Function GetSMSPurchaseLogModelListByUserIDAsync(ByVal UserID As Guid) As Task(Of ServerModelListReplyContext(Of SMSPurchaseLogModel))
        Dim Args As String = String.Format("UserID={0}", UserID)


        Return Await GetModelListAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog/GetSMSPurchaseLogModelListByUserID", Args).ConfigureAwait(False)

    End Function

    Public Async Function UpdateSMSPurchaseLogModelAsync(ByVal SMSPurchaseLogModel As SMSPurchaseLogModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog", SMSPurchaseLogModel).ConfigureAwait(False)

        ' On failure the model keeps its pending changes, so the same model can be sent again.
        If Reply.Success Then
            SMSPurchaseLogModel.AcceptAllChanges()
        End If

        Return Reply
    End Function


    Public Async Function UpdateSMSPurchaseLogModelListAsync(ByVal SMSPurchaseLogModels As List(Of SMSPurchaseLogModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new reply without contacting the server.
        If SMSPurchaseLogModels.Count <= 0 Then Return New ServerReplyContext

        ' Unchanged models are filtered out; if none changed, an empty list is still sent.
        Dim ModifiedModelList As List(Of SMSPurchaseLogModel) = SMSPurchaseLogModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
        Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog", ModifiedModelList).ConfigureAwait(False)

        If Reply.Success Then
            ' Only the models that were sent have their changes accepted.
            For Each M In ModifiedModelList
                M.AcceptAllChanges()
            Next
        End If

        Return Reply

    End Function

End Class
