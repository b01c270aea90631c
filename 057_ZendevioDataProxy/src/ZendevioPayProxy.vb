' Wraps the ZendevioPay server endpoints for callers. Each read call builds a query string from
' its arguments and passes it, with a route, to the base class's GetAsync or GetListAsync, then
' returns that reply unchanged. Update calls send models through UpdateAsync or UpdateListAsync.
' Only when the reply reports Success do they call AcceptAllChanges on the models that were sent.
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>
''' Client proxy for the ZendevioPay endpoints, using the base proxy's get and update calls.
''' </summary>
Public Class ZendevioPayProxy
    Inherits ZendevioBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The flag is written into the inherited UseUnauthorisedAPIService property; the parameterless
    ''' constructor leaves that property untouched.
    ''' </summary>
    Public Sub New(UseUnauthorisedAPIService As Boolean)
        MyBase.New()
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function GetZendevioPayListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioPayModel))

        ' Booleans interpolate as True or False, so arguments (True, 0, 50) give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await MyBase.GetListAsync(Of ZendevioPayModel)("ZendevioPay/GetZendevioPayList", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetZendevioPayAsync(ZendevioPay As Guid) As Task(Of ServerModelReplyContext(Of ZendevioPayModel))

        Dim QueryString As String = $"ZendevioPay={ZendevioPay}"

        Return Await MyBase.GetAsync(Of ZendevioPayModel)("ZendevioPay", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetZendevioPayByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPayModel))

        Dim QueryString As String = $"ZendevioID={ZendevioID}"

        Return Await MyBase.GetListAsync(Of ZendevioPayModel)("ZendevioPay/GetZendevioPayByZendevioID", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function UpdateZendevioPayAsync(ByVal ZendevioPayModel As ZendevioPayModel) As Task(Of ServerReplyContext)

        Dim ServerReplyContext As ServerReplyContext = Await MyBase.UpdateAsync("ZendevioPay", ZendevioPayModel).ConfigureAwait(False)

        ' On failure AcceptAllChanges is skipped, so the model stays as it was before the call.
        If ServerReplyContext.Success Then
            ZendevioPayModel.AcceptAllChanges()
        End If

        Return ServerReplyContext

    End Function

    Public Async Function UpdateZendevioPayListAsync(ByVal ZendevioPayModels As List(Of ZendevioPayModel)) As Task(Of ServerReplyContext)

        If ZendevioPayModels.Count > 0 Then

            ' Only models that are added, modified or deleted are sent, and only they get
            ' AcceptAllChanges afterwards. If none qualify, an empty list is still passed to
            ' UpdateListAsync.
            Dim UpdatedModels = ZendevioPayModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()

            Dim ServerReplyContext As ServerReplyContext = Await MyBase.UpdateListAsync("ZendevioPay", UpdatedModels).ConfigureAwait(False)

            If ServerReplyContext.Success Then
                For Each Model In UpdatedModels
                    Model.AcceptAllChanges()
                Next
            End If

            Return ServerReplyContext

        Else
            ' An empty input list makes no server call and returns a freshly constructed
            ' ServerReplyContext.
            Return New ServerReplyContext
        End If

    End Function

End Class
