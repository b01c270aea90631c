' Proxy calls for hire records. Five list queries each turn one filter value into a single query
' fragment and pass it, with a route under "Hire/", to the inherited GetModelListAsync. Two update
' calls send models through the inherited update helpers. Only when the reply reports success do
' they call AcceptAllChanges, so change tracking is reset only for writes the server accepted.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
    Inherits Tortenix.Xperios.DataProxy.TortenixBaseProxy

    ''' <summary>
    ''' The route and the query fragment are the only inputs. The reply is returned unchanged, and
    ''' callers must check its outcome themselves.
    ''' </summary>
    Public Async Function GetHireModelListByServiceTypeAsync _
        ( _
            ServiceType As System.Guid _
        ) As Task(Of ServerModelListReplyContext(Of HireModel))

        ' A Guid interpolates in its hyphenated 36-character form, giving "ServiceType="
        ' followed by that form. The other Guid filters have the same shape.
        Dim ExtraQuery As String = $"ServiceType={ServiceType}"

        Dim Reply As ServerModelListReplyContext(Of HireModel) _
            = Await Me.GetModelListAsync(Of HireModel) _
                ( _
                    "Hire/GetHireModelListByServiceType", _
                    ExtraQuery _
                ).ConfigureAwait(False)

        Return Reply
    End Function

    ''' <summary>
    ''' This follows the same route-plus-fragment pattern as the service type query, with "Subsidy"
    ''' as both the parameter name and the route suffix.
    ''' </summary>
    Public Async Function GetHireModelListBySubsidyAsync _
        ( _
            Subsidy As System.Guid _
        ) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim ExtraQuery As String = $"Subsidy={Subsidy}"

        Dim Reply As ServerModelListReplyContext(Of HireModel) _
            = Await Me.GetModelListAsync(Of HireModel) _
                ( _
                    "Hire/GetHireModelListBySubsidy", _
                    ExtraQuery _
                ).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function GetHireModelListByVATCodeAsync _
        ( _
            VATCode As System.Guid _
        ) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim ExtraQuery As String = $"VATCode={VATCode}"

        Dim Reply As ServerModelListReplyContext(Of HireModel) _
            = Await Me.GetModelListAsync(Of HireModel) _
                ( _
                    "Hire/GetHireModelListByVATCode", _
                    ExtraQuery _
                ).ConfigureAwait(False)

        Return Reply
    End Function

    ''' <summary>
    ''' The parameter name and route keep the spelling "Transfered". This text becomes part of the
    ''' request, so it must stay identical to what the server expects.
    ''' </summary>
    Public Async Function GetHireModelListByTransferedFromAsync _
        ( _
            TransferedFrom As System.Guid _
        ) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim ExtraQuery As String = $"TransferedFrom={TransferedFrom}"

        Dim Reply As ServerModelListReplyContext(Of HireModel) _
            = Await Me.GetModelListAsync(Of HireModel) _
                ( _
                    "Hire/GetHireModelListByTransferedFrom", _
                    ExtraQuery _
                ).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function GetHireModelListByStatusAsync _
        ( _
            Status As String _
        ) As Task(Of ServerModelListReplyContext(Of HireModel))

        ' Unlike the Guid filters, Status is text, so it is escaped for the query string.
        Dim ExtraQuery As String = $"Status={Uri.EscapeDataString(If(Status, ""))}"

        Dim Reply As ServerModelListReplyContext(Of HireModel) _
            = Await Me.GetModelListAsync(Of HireModel) _
                ( _
                    "Hire/GetHireModelListByStatus", _
                    ExtraQuery _
                ).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function UpdateHireModelAsync _
        ( _
            HireModel As HireModel _
        ) As Task(Of ServerReplyContext)

        ' The single model is sent whatever its change flags say, unlike the list update, which
        ' filters first.
        Dim Reply As ServerReplyContext _
            = Await Me.UpdateModelAsync(Of HireModel) _
                ( _
                    "Hire", _
                    HireModel _
                ).ConfigureAwait(False)

        ' If the update fails, the model's pending changes are kept, so a later retry sends the
        ' same edits again.
        If Reply.Success Then
            HireModel.AcceptAllChanges()
        End If

        Return Reply
    End Function

    Public Async Function UpdateHireModelListAsync _
        ( _
            HireModels As List(Of HireModel) _
        ) As Task(Of ServerReplyContext)

        ' HireModels must not be Nothing, because Count is read first. An empty list returns a new
        ' ServerReplyContext without contacting the server.
        If HireModels.Count > 0 Then

            ' Only changed rows are sent. For example, with three models where one is modified,
            ' one is unchanged and one is deleted, two are sent.
            Dim ModifiedModels As List(Of HireModel) _
                = (From M In HireModels
                    Where M.IsAddedOrModified Or M.IsDeleted
                    Select M).ToList

            Dim Reply As ServerReplyContext _
                = Await Me.UpdateModelListAsync(Of HireModel) _
                    ( _
                        "Hire", _
                        ModifiedModels _
                    ).ConfigureAwait(False)

            If Reply.Success Then
                ' Changes are accepted only on the models that were sent. Unchanged models keep
                ' their state.
                For Each M As HireModel In ModifiedModels
                    M.AcceptAllChanges()
                Next
            End If

            Return Reply
        Else
            Return New ServerReplyContext

        End If
    End Function


End Class
