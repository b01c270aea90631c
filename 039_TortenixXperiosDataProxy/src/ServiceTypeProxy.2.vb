' Calls the ServiceType list endpoints, each filtered by one key plus a dependants mask, and the
' ServiceType update endpoint. Every list method formats its two arguments into a query string. It
' passes that string, with a route under "ServiceType/", to the inherited GetModelListAsync and
' returns the reply unchanged. The update method sends a model through the inherited
' UpdateModelAsync and marks its changes accepted only when the reply reports success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    Public Async Function GetServiceTypeModelListByNoteOfInterestAreaAsync(NoteOfInterestArea As Guid, ServiceTypeDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        ' With {0}, the Guid formats in its default hyphenated form of 32 hex digits. The mask
        ' formats as a plain decimal, so a mask of 5 gives "ServiceTypeDependantsMask=5". Neither
        ' value is escaped before it goes into the query string.
        Dim QueryString As String = String.Format("NoteOfInterestArea={0}&ServiceTypeDependantsMask={1}", NoteOfInterestArea, ServiceTypeDependantsMask)
        ' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByNoteOfInterestArea", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceTypeModelListByTeacherActivityTypeAsync(TeacherActivityType As Guid, ServiceTypeDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        Dim QueryString As String = String.Format("TeacherActivityType={0}&ServiceTypeDependantsMask={1}", TeacherActivityType, ServiceTypeDependantsMask)
        Return Await GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByTeacherActivityType", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceTypeModelListByManagerAsync(Manager As Guid, ServiceTypeDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        ' The key name in the query string must match the route's filter; only the key and the
        ' route differ between these list methods.
        Dim QueryString As String = String.Format("Manager={0}&ServiceTypeDependantsMask={1}", Manager, ServiceTypeDependantsMask)
        Return Await GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByManager", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceTypeModelListByAssistantManagerAsync(AssistantManager As Guid, ServiceTypeDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        Dim QueryString As String = String.Format("AssistantManager={0}&ServiceTypeDependantsMask={1}", AssistantManager, ServiceTypeDependantsMask)
        Return Await GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByAssistantManager", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetServiceTypeModelListByServiceTypeCategoryAsync(ServiceTypeCategory As Byte, ServiceTypeDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        ' The category byte is sent as a decimal from 0 to 255.
        Dim QueryString As String = String.Format("ServiceTypeCategory={0}&ServiceTypeDependantsMask={1}", ServiceTypeCategory, ServiceTypeDependantsMask)
        Return Await GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByServiceTypeCategory", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function UpdateServiceTypeModelAsync(ServiceTypeModel As ServiceTypeModel) As Task(Of ServerReplyContext)

        Dim SR As ServerReplyContext = Await UpdateModelAsync("ServiceType", ServiceTypeModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful reply, so a failed update leaves the
        ' model's pending changes in place for the caller to resend.
        If SR.Success = True Then ServiceTypeModel.AcceptAllChanges()
        Return SR

    End Function


End Class
