' Fetches events through the inherited GetAsync and GetListAsync helpers, with one public method
' per lookup key. Each method formats its Guid argument into a single "Name=value" query string,
' picks a route under "Event" and passes its UseMaster flag through unchanged. Lookup by EventID
' yields a single-model reply, and every other key yields a list reply. All awaits use
' ConfigureAwait(false), so continuations do not resume on the caller's context.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    Public Async Function GetEventAsync(ByVal EventID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventModel))
        ' String.Format renders the Guid in its default hyphenated form, giving
        ' "EventID=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx", and no further encoding is applied here.
        Dim odata As String = String.Format("EventID={0}", EventID)
        ' Unlike the list lookups, this uses the bare "Event" route and GetAsync, so the reply
        ' wraps one EventModel rather than a list.
        Return Await Me.GetAsync(Of EventModel)("Event", odata, UseMaster).ConfigureAwait(false)
    End Function

    Public Async Function GetEventByCentreIDAsync(ByVal CentreID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Dim odata As String = String.Format("CentreID={0}", CentreID)
        ' The route repeats the method's own name after "Event/", as do the lookups below, so
        ' renaming a method leaves its route unchanged.
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByCentreIDAsync", odata, UseMaster).ConfigureAwait(false)
    End Function

    Public Async Function GetEventByPrimaryTeacherIDAsync(ByVal PrimaryTeacherID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Dim odata As String = String.Format("PrimaryTeacherID={0}", PrimaryTeacherID)
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByPrimaryTeacherIDAsync", odata, UseMaster).ConfigureAwait(false)
    End Function

    Public Async Function GetEventByCreatedByAsync(ByVal CreatedBy As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Dim odata As String = String.Format("CreatedBy={0}", CreatedBy)
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByCreatedByAsync", odata, UseMaster).ConfigureAwait(false)
    End Function

    Public Async Function GetEventByApprovedByAsync(ByVal ApprovedBy As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Dim odata As String = String.Format("ApprovedBy={0}", ApprovedBy)
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByApprovedByAsync", odata, UseMaster).ConfigureAwait(false)
    End Function

    Public Async Function GetEventByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Dim odata As String = String.Format("ServiceType={0}", ServiceType)
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByServiceTypeAsync", odata, UseMaster).ConfigureAwait(false)
    End Function

    Public Async Function GetEventByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        ' VATCode is typed as Guid here, so the query carries a Guid value rather than free text.
        Dim odata As String = String.Format("VATCode={0}", VATCode)
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByVATCodeAsync", odata, UseMaster).ConfigureAwait(false)
    End Function

End Class
