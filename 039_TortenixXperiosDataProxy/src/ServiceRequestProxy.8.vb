' Wraps three service-request server calls. Each method turns its arguments into a query string
' and passes it, with a route name, to an inherited list or single-model fetch helper. Each awaits
' with ConfigureAwait(False), so the code after the call does not resume on the caller's context.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The submit operation goes through the list helper, so its reply comes back as a model list.
    ''' </summary>
    Public Async Function SubmitAndProcessBasketAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SubmitAndProcessBasketModel))
        Dim pURL As String = $"SchoolID={SchoolID}"
        Return Await GetModelListAsync(Of ServiceRequest_SubmitAndProcessBasketModel)("ServiceRequest/SubmitAndProcessBasket", pURL).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceRequestModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        ' Booleans interpolate as True or False, so the default call sends
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim pURL As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ServiceRequestModel)("ServiceRequest/GetServiceRequestModelList", pURL).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceRequestModelAsync(ServiceRequest As Guid) As Task(Of ServerModelReplyContext(Of ServiceRequestModel))
        Dim pURL As String = $"ServiceRequest={ServiceRequest}"
        ' The bare "ServiceRequest" name is expanded by GetModelAsync to the
        ' "ServiceRequest/GetServiceRequestModel" route.
        Return Await GetModelAsync(Of ServiceRequestModel)("ServiceRequest", pURL).ConfigureAwait(False)
    End Function

End Class
