' Fetches lists of EventModel records from the server, each list filtered by one Guid-valued
' field. Every method formats that Guid and the caller's EventDependantsMask into a query string
' and pairs it with a route named after the filter. It then awaits the shared GetModelListAsync
' and returns its reply context unchanged. The methods keep no state of their own and can be
' called in any order.
Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
#If DEBUG Then
Imports System.Diagnostics
#End If
Imports System


Partial Public Class EventProxy
    Inherits TortenixBaseProxy


    Public Async Function GetEventModelListByLedgerCodeAsync(ByVal LedgerCode As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        ' String.Format writes a Guid in its hyphenated form and an Integer as plain digits, so
        ' neither needs URL escaping. For a mask of 5 the text is "LedgerCode=<hyphenated
        ' guid>&EventDependantsMask=5".
        Dim Parameters As String = String.Format("LedgerCode={0}&EventDependantsMask={1}", LedgerCode, EventDependantsMask)

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context. The route and the query key must name the same filter field.
        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByLedgerCode", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        ' The same two-part pattern applies: only the key name differs, and EventDependantsMask is
        ' passed through untouched.
        Dim Parameters As String = String.Format("AdditionalInformationForm={0}&EventDependantsMask={1}", AdditionalInformationForm, EventDependantsMask)

        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByAdditionalInformationForm", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByReportDisciplineAsync(ByVal ReportDiscipline As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        Dim Parameters As String = String.Format("ReportDiscipline={0}&EventDependantsMask={1}", ReportDiscipline, EventDependantsMask)

        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByReportDiscipline", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByServiceTypeAsync(ByVal ServiceType As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        ' The key and the route suffix both come from the filter name, so renaming one without the
        ' other would pair a route with the wrong parameter.
        Dim Parameters As String = String.Format("ServiceType={0}&EventDependantsMask={1}", ServiceType, EventDependantsMask)

        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByServiceType", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByPrimaryTeacherIDAsync(ByVal PrimaryTeacherID As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        Dim Parameters As String = String.Format("PrimaryTeacherID={0}&EventDependantsMask={1}", PrimaryTeacherID, EventDependantsMask)

        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByPrimaryTeacherID", Parameters).ConfigureAwait(False)

    End Function


    Public Async Function GetEventModelListByCreatedByAsync(ByVal CreatedBy As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        ' Any Guid is accepted, so no argument checks happen before the request is sent.
        Dim Parameters As String = String.Format("CreatedBy={0}&EventDependantsMask={1}", CreatedBy, EventDependantsMask)

        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByCreatedBy", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByApprovedByAsync(ByVal ApprovedBy As Guid, ByVal EventDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of EventModel))

        Dim Parameters As String = String.Format("ApprovedBy={0}&EventDependantsMask={1}", ApprovedBy, EventDependantsMask)

        ' Whatever GetModelListAsync returns or throws reaches the caller directly.
        Return Await Me.GetModelListAsync(Of EventModel)("Event/GetEventModelListByApprovedBy", Parameters).ConfigureAwait(False)

    End Function


End Class
