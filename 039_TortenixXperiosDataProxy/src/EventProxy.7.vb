' Seven async lookups each build one equality filter on a single Guid column of the event table
' and hand it to EventLookupAsync, returning that call's reply unchanged. Each call picks the
' table from UseMasterDatabase, either tblEventMaster or tblEvent, and qualifies the column name
' with it. Each method contributes only the filter text; the query and the reply come from
' EventLookupAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    Public Async Function EventLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        ' UseMasterDatabase is read afresh on each call, so changing it between calls changes
        ' which table the filter's column is qualified with.
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        ' The Guid interpolates in its default 36-character hyphenated form and is wrapped in
        ' single quotes, giving a filter such as tblEvent.AdditionalInformationForm = '<guid>'.
        Dim Sel_StateCriteria As String = $"{In_tbl}.AdditionalInformationForm = '{AdditionalInformationForm}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

    Public Async Function EventLookupByReportDisciplineAsync(ReportDiscipline As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        ' The filter has the same shape as the one above; only the column name differs.
        Dim Sel_StateCriteria As String = $"{In_tbl}.ReportDiscipline = '{ReportDiscipline}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

    Public Async Function EventLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        Dim Sel_StateCriteria As String = $"{In_tbl}.ServiceType = '{ServiceType}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

    Public Async Function EventLookupByPrimaryTeacherIDAsync(PrimaryTeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        ' The filter matches only rows whose column equals the whole Guid.
        Dim Sel_StateCriteria As String = $"{In_tbl}.PrimaryTeacherID = '{PrimaryTeacherID}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

    Public Async Function EventLookupByCreatedByAsync(CreatedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        Dim Sel_StateCriteria As String = $"{In_tbl}.CreatedBy = '{CreatedBy}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

    Public Async Function EventLookupByApprovedByAsync(ApprovedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        Dim Sel_StateCriteria As String = $"{In_tbl}.ApprovedBy = '{ApprovedBy}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

    Public Async Function EventLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim In_tbl As String = If(UseMasterDatabase, "tblEventMaster", "tblEvent")

        ' The column keeps the table prefix, so the filter names the same table that
        ' EventLookupAsync is given.
        Dim Sel_StateCriteria As String = $"{In_tbl}.VATCode = '{VATCode}'"

        Return Await EventLookupAsync(Sel_StateCriteria)
    End Function

End Class
