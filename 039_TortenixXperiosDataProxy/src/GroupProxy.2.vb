' Fetches lists of GroupModel filtered by one Guid key, with one async method per key. Each method
' puts the key and GroupDependantsMask into an ampersand-joined name=value string. It passes that
' string, with a route naming the same key, to the inherited GetModelListAsync and returns its
' reply unchanged. The methods share no state and can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy
    Public Async Function GetGroupModelListByGenreAsync(Genre As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' The Guid is inserted in its standard hyphenated 36-character form, so no escaping is
        ' needed.
        Dim l_Parameters = $"Genre={Genre}&GroupDependantsMask={GroupDependantsMask}"

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context, since nothing after the await touches it.
        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByGenre", l_Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupModelListByLedgerCodeAsync(LedgerCode As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' With a mask of 3 this yields "LedgerCode=" followed by the hyphenated Guid, then
        ' "&GroupDependantsMask=3"; the mask is written as a plain decimal integer.
        Dim l_Parameters = $"LedgerCode={LedgerCode}&GroupDependantsMask={GroupDependantsMask}"

        ' In every method the route suffix after "GetGroupModelListBy" matches the first parameter
        ' name, so a new key method needs both changed together.
        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByLedgerCode", l_Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim l_Parameters = $"AdditionalInformationForm={AdditionalInformationForm}&GroupDependantsMask={GroupDependantsMask}"

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByAdditionalInformationForm", l_Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupModelListByReportDisciplineAsync(ReportDiscipline As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' Only one Guid filter is sent per call; combining filters would need a different route
        ' and parameter string.
        Dim l_Parameters = $"ReportDiscipline={ReportDiscipline}&GroupDependantsMask={GroupDependantsMask}"

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByReportDiscipline", l_Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupModelListByServiceTypeAsync(ServiceType As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim l_Parameters = $"ServiceType={ServiceType}&GroupDependantsMask={GroupDependantsMask}"

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByServiceType", l_Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupModelListByTeacherIDAsync(TeacherID As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim l_Parameters = $"TeacherID={TeacherID}&GroupDependantsMask={GroupDependantsMask}"

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByTeacherID", l_Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupModelListByVATCodeAsync(VATCode As Guid, GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' Same pattern as the methods above; the mask value is passed through unchecked, so any
        ' integer reaches the request string.
        Dim l_Parameters = $"VATCode={VATCode}&GroupDependantsMask={GroupDependantsMask}"

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByVATCode", l_Parameters).ConfigureAwait(False)
    End Function

End Class
