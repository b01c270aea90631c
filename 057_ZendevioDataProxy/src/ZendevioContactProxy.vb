' Wraps the server's contact endpoints. Each method builds a query string or passes a model, then
' hands off to the inherited GetListAsync, GetAsync, UpdateAsync or UpdateListAsync with a
' "ZendevioContact" route. The update methods call AcceptAllChanges on the sent models only when
' the reply reports success. That resets the models' change flags, so the list update skips them
' afterwards.
Imports Tortenix.Core
Imports Zendevio.Models
Imports System.IdentityModel.Tokens.Jwt

Public Class ZendevioContactProxy
    Inherits ZendevioBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal UseUnauthorisedAPIService As Boolean)
        MyBase.New()
        ' Runs after the base constructor, so it overrides the flag's inherited value.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub
    Public Async Function GetZendevioContactListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))
        ' Booleans and integers need no escaping here. For example, False, 0 and 50 give
        ' "IncludeArchive=False&Offset=0&Take=50".
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of ZendevioContactModel)("ZendevioContact/GetZendevioContactList", Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetZendevioContactAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelReplyContext(Of ZendevioContactModel))
        Dim Parameters As String = $"ZendevioID={ZendevioID}"
        Return Await Me.GetAsync(Of ZendevioContactModel)("ZendevioContact", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioContactByZendevioNameAsync(ByVal ZendevioName As String) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))
        ' Nothing becomes an empty string before escaping. Escaping stops a name like "A&B" from
        ' splitting the query, because it is sent as "A%26B".
        Dim Parameters As String = $"ZendevioName={Uri.EscapeDataString(If(ZendevioName, ""))}"
        Return Await Me.GetListAsync(Of ZendevioContactModel)("ZendevioContact/GetZendevioContactByZendevioName", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function UpdateZendevioContactAsync(ByVal ZendevioContactModel As ZendevioContactModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await Me.UpdateAsync("ZendevioContact", ZendevioContactModel).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the caller can retry the same object.
        If ReplyContext.Success Then ZendevioContactModel.AcceptAllChanges()
        Return ReplyContext
    End Function

    Public Async Function UpdateZendevioContactListAsync(ByVal ZendevioContactModels As List(Of ZendevioContactModel)) As Task(Of ServerReplyContext)
        If ZendevioContactModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Of three models with one edited,
            ' LST holds one.
            Dim LST As List(Of ZendevioContactModel) = ZendevioContactModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim ReplyContext As ServerReplyContext = Await Me.UpdateListAsync("ZendevioContact", LST).ConfigureAwait(False)
            If ReplyContext.Success Then
                For Each SCM In LST
                    SCM.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            ' An empty list never reaches the server.
            Return New ServerReplyContext
        End If
    End Function


    Public Async Function GetZendevioContactByStartZendevioNameAsync(ByVal ZendevioName As String) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))
        ' Builds the parameter the same way as the exact-name lookup; only the route differs.
        Dim Parameters As String = $"ZendevioName={Uri.EscapeDataString(If(ZendevioName, ""))}"
        Return Await Me.GetListAsync(Of ZendevioContactModel)("ZendevioContact/GetZendevioContactByStartZendevioName", Parameters).ConfigureAwait(False)
    End Function


End Class
