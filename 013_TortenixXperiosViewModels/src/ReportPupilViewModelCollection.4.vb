' Fills the collection with report pupil models selected by one of four keys: group member, report
' period, study member or report teacher. Every method follows the same path: it creates a
' ReportPupilProxy, awaits the matching list query, hands the reply to LoadListAsync, and then
' loads lookups unless the collection is a dependency view model. The reply is returned to the
' caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)


    Public Async Function GetItemsByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))

        ' A new proxy is built on each call from the base class's UseMaster setting, and the
        ' second argument is always False here.
        Dim objProxy As New ReportPupilProxy(MyBase.UseMaster, False)
        Dim objReply = Await objProxy.GetReportPupilModelListByGroupMemberIDAsync(GroupMemberID)

        ' ClearList is passed straight to LoadListAsync and defaults to False.
        Await LoadListAsync(objReply, ClearList)
        ' Lookups load only after the list does. They are skipped for dependency view models,
        ' which leaves LookupsLoaded unchanged in that case.
        If (Not MyBase.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return objReply

    End Function

    Public Async Function GetItemsByReportPeriodAsync(ByVal ReportPeriod As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))

        Dim objProxy As New ReportPupilProxy(MyBase.UseMaster, False)
        Dim objReply = Await objProxy.GetReportPupilModelListByReportPeriodAsync(ReportPeriod)

        Await LoadListAsync(objReply, ClearList)
        If (Not MyBase.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return objReply

    End Function

    Public Async Function GetItemsByStudyMemberAsync(ByVal StudyMember As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))

        Dim objProxy As New ReportPupilProxy(MyBase.UseMaster, False)
        Dim objReply = Await objProxy.GetReportPupilModelListByStudyMemberAsync(StudyMember)

        Await LoadListAsync(objReply, ClearList)
        If (Not MyBase.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return objReply

    End Function

    Public Async Function GetItemsByReportTeacherIDAsync(ByVal ReportTeacherID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))

        Dim objProxy As New ReportPupilProxy(MyBase.UseMaster, False)
        Dim objReply = Await objProxy.GetReportPupilModelListByReportTeacherIDAsync(ReportTeacherID)

        Await LoadListAsync(objReply, ClearList)
        If (Not MyBase.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return objReply

    End Function

End Class
