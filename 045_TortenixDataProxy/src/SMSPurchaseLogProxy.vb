' Wraps the server's SMS purchase log routes for callers. Each get method formats its arguments
' into a query string and passes it, with a route, to the inherited GetAsync or GetListAsync. The
' update methods send models through UpdateAsync or UpdateListAsync and call AcceptAllChanges on
' them only when the reply reports success. UseMaster is passed through to the base unchanged.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Public Class SMSPurchaseLogProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal APIKey As String)
        ' The base class's parameterless constructor still runs implicitly before the key is
        ' assigned.
        Me.APIKey = APIKey
    End Sub

#Region "GetObjects"

    Public Async Function GetSMSPurchaseLogListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SMSPurchaseLogModel))
        Dim params As String = Nothing
        ' Booleans format as True or False, so arguments true, 20, 10 give
        ' "IncludeArchive=True&Offset=20&Take=10".
        params = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await MyBase.GetListAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog/GetSMSPurchaseLogListAsync", params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetSMSPurchaseLogAsync(ByVal TransID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of SMSPurchaseLogModel))
        Dim params As String = Nothing
        ' A Guid formats in its hyphenated form.
        params = String.Format("TransID={0}", TransID)
        Return Await MyBase.GetAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog", params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetSMSPurchaseLogByCustomerIDAsync(ByVal CustomerID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SMSPurchaseLogModel))
        Dim params As String = Nothing
        params = String.Format("CustomerID={0}", CustomerID)
        Return Await MyBase.GetListAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog/GetSMSPurchaseLogByCustomerIDAsync", params, UseMaster).ConfigureAwait(False)
    End Function

#End Region
#Region "UpdateObjects"
    Public Async Function UpdateSMSPurchaseLogAsync(ByVal SMSPurchaseLogModel As SMSPurchaseLogModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await MyBase.UpdateAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog", SMSPurchaseLogModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed update leaves the model still marked
        ' as changed.
        If cmd.Success Then SMSPurchaseLogModel.AcceptAllChanges()
        Return cmd

    End Function
    Public Async Function UpdateSMSPurchaseLogListAsync(ByVal SMSPurchaseLogModels As List(Of SMSPurchaseLogModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If SMSPurchaseLogModels.Count > 0 Then
            ' Unchanged models are left out; if none changed, an empty list is still sent.
            Dim cList As List(Of SMSPurchaseLogModel) = SMSPurchaseLogModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim cmd = Await MyBase.UpdateListAsync(Of SMSPurchaseLogModel)("SMSPurchaseLog", cList, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                ' Only the models that were sent have their changes accepted.
                For Each m In cList
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            ' An empty input list returns a new reply without calling the server.
            Return New ServerReplyContext
        End If
    End Function
#End Region
End Class
