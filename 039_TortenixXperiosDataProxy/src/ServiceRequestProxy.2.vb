' Each query method turns its Guid arguments into a URL query string and hands it, with a
' "ServiceRequest/..." route, to the inherited GetModelListAsync, returning that call's reply
' unchanged. UpdateServiceRequestModelAsync instead passes the whole model to the inherited
' UpdateModelAsync and, only when the reply reports success, calls AcceptAllChanges on that same
' model. No method keeps state between calls, so they can be called in any order.
Imports Tortenix.Xperios.Core

Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy


    Public Async Function GetServiceRequestModelListByProspectusItemAsync(ByVal ProspectusItem As Guid) As Task(Of ServerModelListReplyContext(Of Models.ServiceRequestModel))

        ' A Guid interpolates through its default ToString, giving 32 hex digits in 8-4-4-4-12
        ' hyphenated groups, so no extra formatting step is applied before it goes into the query.
        Dim urlParameters As String = $"ProspectusItem={ProspectusItem}"

        ' ConfigureAwait(False) lets the continuation resume without returning to the caller's
        ' synchronization context; every method in this class awaits the same way.
        Return Await Me.GetModelListAsync(Of Models.ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByProspectusItem", urlParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceRequestModelListByResourceIDAsync(ByVal ResourceID As Guid) As Task(Of ServerModelListReplyContext(Of Models.ServiceRequestModel))

        Dim urlParameters As String = $"ResourceID={ResourceID}"

        Return Await Me.GetModelListAsync(Of Models.ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByResourceID", urlParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceRequestModelListByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of Models.ServiceRequestModel))

        Dim urlParameters As String = $"ResourceGroup={ResourceGroup}"

        Return Await Me.GetModelListAsync(Of Models.ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByResourceGroup", urlParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceRequestModelListByServiceRequestAsync(ByVal ServiceRequest As Guid) As Task(Of ServerModelListReplyContext(Of Models.ServiceRequestModel))

        Dim urlParameters As String = $"ServiceRequest={ServiceRequest}"

        Return Await Me.GetModelListAsync(Of Models.ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByServiceRequest", urlParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceRequestModelListByServiceTypeAsync(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Models.ServiceRequestModel))

        Dim urlParameters As String = $"ServiceType={ServiceType}"

        Return Await Me.GetModelListAsync(Of Models.ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByServiceType", urlParameters).ConfigureAwait(False)

    End Function

    Public Async Function UpdateServiceRequestModelAsync(ByVal ServiceRequestModel As Models.ServiceRequestModel) As Task(Of ServerReplyContext)

        ' The model object itself is passed, so the later AcceptAllChanges call acts on the
        ' caller's instance.
        Dim ReplyContext = Await Me.UpdateModelAsync("ServiceRequest", ServiceRequestModel).ConfigureAwait(False)

        ' When Success is false, AcceptAllChanges is skipped and the model is left as it was.
        If ReplyContext.Success = True Then
            ServiceRequestModel.AcceptAllChanges()
        End If

        Return ReplyContext

    End Function

    Public Async Function SelectBySchoolProspectusAcademicYearAsync(ByVal SchoolID As Guid, ByVal ProspectusItem As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.ServiceRequest_SelectBySchoolProspectusAcademicYearModel))

        ' The three pairs are joined with "&" in the same order as the method's parameters.
        Dim urlParameters As String = $"SchoolID={SchoolID}&ProspectusItem={ProspectusItem}&AcademicYear={AcademicYear}"

        ' Unlike the methods above, this reply carries
        ' ServiceRequest_SelectBySchoolProspectusAcademicYearModel items rather than
        ' ServiceRequestModel.
        Return Await Me.GetModelListAsync(Of Models.ServiceRequest_SelectBySchoolProspectusAcademicYearModel)("ServiceRequest/SelectBySchoolProspectusAcademicYear", urlParameters).ConfigureAwait(False)

    End Function


End Class
