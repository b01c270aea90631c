' Wraps service-type endpoints as asynchronous calls: each method formats its arguments into a
' query string and hands it, with a route and the UseMaster flag, to the inherited GetListAsync or
' GetAsync, then returns that reply unchanged. The methods share no state, so they can be called
' in any order.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ServiceTypeProxy : Inherits TortenixBaseProxy

    Public Async Function SelectWithdrawalRequestTasksAsync(UserID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel))
        ' String.Format writes a Guid in its default hyphenated 36-character form, which needs no
        ' escaping in a query string.
        Dim Param As String = String.Format("UserID={0}", UserID)
        ' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
        ' synchronization context.
        Return Await GetListAsync(Of ServiceType_SelectWithdrawalRequestTasksModel)("ServiceType/SelectWithdrawalRequestTasksAsync", Param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' Booleans format as True or False, so IncludeArchive True, Offset 20 and Take 10 give
        ' "IncludeArchive=True&Offset=20&Take=10".
        Dim Param As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeListAsync", Param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeAsync(ServiceType As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ServiceTypeModel))
        Dim Param As String = String.Format("ServiceType={0}", ServiceType)
        ' Unlike the list methods, this passes the bare "ServiceType" route to GetAsync, so the
        ' reply wraps a single ServiceTypeModel instead of a list.
        Return Await GetAsync(Of ServiceTypeModel)("ServiceType", Param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeByServiceTypeCategoryAsync(ServiceTypeCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim Param As String = String.Format("ServiceTypeCategory={0}", ServiceTypeCategory)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByServiceTypeCategoryAsync", Param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeByDepartmentAsync(Department As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim Param As String = String.Format("Department={0}", Department)
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByDepartmentAsync", Param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeByEmailTemplateApplicationSuccessAsync(EmailTemplateApplicationSuccess As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        Dim Param As String = String.Format("EmailTemplateApplicationSuccess={0}", EmailTemplateApplicationSuccess)
        ' As in the two methods above, one Guid under the parameter's own name is the only value
        ' sent.
        Return Await GetListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeByEmailTemplateApplicationSuccessAsync", Param, UseMaster).ConfigureAwait(False)
    End Function


End Class
