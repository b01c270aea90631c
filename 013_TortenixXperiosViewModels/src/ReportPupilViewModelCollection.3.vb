' Fills the collection with report-pupil models fetched through a ReportPupilProxy, either one
' page at a time or filtered by the Guid of one related record. Each method awaits the proxy call,
' passes the reply to LoadListAsync and returns that reply to the caller. The filtered fetches
' also set LookupsLoaded through LoadLookupsAsync unless the collection is a dependency view
' model, while the paged fetch never loads lookups.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)


    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim qrc As ServerModelListReplyContext(Of ReportPupilModel)
        Using reportPupilProxy As New ReportPupilProxy(Me.UseMaster, False)
            qrc = Await reportPupilProxy.GetReportPupilModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 is True only for the first page, so Offset 0 passes True and Offset 50
            ' passes False, in the same argument position that ClearList fills in the filtered
            ' methods.
            Await Me.LoadListAsync(qrc, Offset = 0)
            ' The reply is cast to its base type and converted, so paged callers get a plain
            ' ServerReplyContext instead of the typed model list.
            Return CType(qrc, ServerReplyContext).ToServerReplyContext()
        End Using
    End Function

    Public Async Function GetItemsByAuditionApplicantAsync(ByVal AuditionApplicant As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim proxy As New ReportPupilProxy(Me.UseMaster, False)
        Dim ctx As ServerModelListReplyContext(Of ReportPupilModel)
        ctx = Await proxy.GetReportPupilModelListByAuditionApplicantAsync(AuditionApplicant)
        Await LoadListAsync(ctx, ClearList)
        ' Dependency view models skip this step, which leaves LookupsLoaded unchanged.
        If Not (Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ctx
    End Function

    Public Async Function GetItemsByReportAuthorisedByAsync(ByVal ReportAuthorisedBy As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim proxy As New ReportPupilProxy(Me.UseMaster, False)
        Dim ctx As ServerModelListReplyContext(Of ReportPupilModel)
        ctx = Await proxy.GetReportPupilModelListByReportAuthorisedByAsync(ReportAuthorisedBy)
        Await LoadListAsync(ctx, ClearList)
        If Not (Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ctx
    End Function

    Public Async Function GetItemsByEventDelegateAsync(ByVal EventDelegate As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim proxy As New ReportPupilProxy(Me.UseMaster, False)
        Dim ctx As ServerModelListReplyContext(Of ReportPupilModel)
        ctx = Await proxy.GetReportPupilModelListByEventDelegateAsync(EventDelegate)
        Await LoadListAsync(ctx, ClearList)
        If Not (Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ctx
    End Function

End Class
