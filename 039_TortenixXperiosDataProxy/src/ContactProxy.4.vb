' Wraps the server's Contact routes in typed async calls. Each method formats its arguments into a
' query string and passes it, with a route, to the inherited GetModelListAsync or GetModelAsync.
' Results come back wrapped in reply context objects. Every await uses ConfigureAwait(False), so
' the code after it does not go back to the caller's synchronization context.
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectSchoolDashboardActionsAsync(ByVal ContactID As System.Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Contact_SelectSchoolDashboardActionsModel))
        ' String.Format writes the Guid in its default hyphenated 8-4-4-4-12 hex form.
        Dim urlParameters = String.Format("ContactID={0}", ContactID)
        Return Await Me.GetModelListAsync(Of Contact_SelectSchoolDashboardActionsModel)("Contact/SelectSchoolDashboardActions", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function SelectSchoolDashboardManifestAsync(ByVal VenueID As System.Guid, ByVal AcademicYear As System.Guid, ByVal FromDt As DateTime, ByVal ToDate As DateTime) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Contact_SelectSchoolDashboardManifestModel))
        ' Both dates are shifted to UTC before formatting, and the quoted separators keep the text
        ' fixed whatever the current culture. For example, 14:30 local at UTC+2 becomes
        ' T12:30:00.000Z. A DateTime of unspecified kind is treated as local time by
        ' ToUniversalTime.
        Dim urlParameters = String.Format("VenueID={0}&AcademicYear={1}&FromDt={2}&ToDate={3}", VenueID, AcademicYear, FromDt.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), ToDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await Me.GetModelListAsync(Of Contact_SelectSchoolDashboardManifestModel)("Contact/SelectSchoolDashboardManifest", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function UpdateInvalidDiaryExportAsync() As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Contact_UpdateInvalidDiaryExportModel))
        Dim urlParameters = String.Format("")
        Return Await Me.GetModelListAsync(Of Contact_UpdateInvalidDiaryExportModel)("Contact/UpdateInvalidDiaryExport", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetContactModelListAsync(ByVal Optional IncludeArchive As Boolean = False, ByVal Optional Offset As Integer = 0, ByVal Optional Take As Integer = 10000) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ContactModel))
        ' The Boolean formats as "True" or "False". The defaults ask for rows from offset 0, up to
        ' 10000 of them. Offset and Take are passed through unchecked.
        Dim urlParameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of ContactModel)("Contact/GetContactModelList", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetContactModelAsync(ByVal ContactID As System.Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ContactModel))
        Dim urlParameters = String.Format("ContactID={0}", ContactID)
        ' This uses the bare "Contact" route and GetModelAsync, so it returns a single model
        ' rather than a list.
        Return Await Me.GetModelAsync(Of ContactModel)("Contact", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetContactModelListByBusinessTypeAsync(ByVal BusinessType As System.Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ContactModel))
        Dim urlParameters = String.Format("BusinessType={0}", BusinessType)
        Return Await Me.GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByBusinessType", urlParameters).ConfigureAwait(False)
    End Function

End Class
