' Fills the report-period and teacher lookup lists from the server once per instance, then tells
' bound views to refresh. The two lookups are fetched one after the other, and each reply model is
' wrapped in its view model. A failed reply leaves an empty list. Completion handling runs on
' every call, even when the lookups were already loaded.
#Region "Imports"

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class ReportPupilViewModel


#Region "Base"

#Region "Lookups"

#Region "Overrides"

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before any await, so a second call made while this one is still
            ' fetching skips the load instead of starting another.
            Me.LookupsLoaded = True

            Dim lkReportPeriodLookupReplyCtx As ServerLKModelListReplyContext(Of LKReportPeriodModel) = Await New Tortenix.Xperios.DataProxy.ReportPeriodProxy(Me.UseMaster, False).ReportPeriodLookupAsync("").ConfigureAwait(False)

            Dim reportPeriodList As New List(Of LKReportPeriodViewModel)
            If lkReportPeriodLookupReplyCtx.Success Then
                For Each lkModel As LKReportPeriodModel In lkReportPeriodLookupReplyCtx.ModelList
                    reportPeriodList.Add(New LKReportPeriodViewModel() With {.LKReportPeriodModel = lkModel})
                Next
                Me.ReportPeriodLK = reportPeriodList
            Else
                ' On a failed reply the property gets an empty list rather than staying null or
                ' stale, so bindings always see a list.
                Me.ReportPeriodLK = New List(Of LKReportPeriodViewModel)
            End If

            ' These notifications come after the list is assigned, so bound controls re-read them
            ' against the new values.
            Me.RaisePropertyChanged(NameOf(Me.AvailableReportPeriodLK))



            Me.RaisePropertyChanged("ReportPeriod_DisplayName")


            Dim lkTeacherLookupReplyCtx As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New Tortenix.Xperios.DataProxy.TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)

            Dim teacherList As New List(Of LKTeacherViewModel)
            If lkTeacherLookupReplyCtx.Success Then
                For Each lkModel As LKTeacherModel In lkTeacherLookupReplyCtx.ModelList
                    teacherList.Add(New LKTeacherViewModel() With {.LKTeacherModel = lkModel})
                Next
                Me.TeacherLK = teacherList
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableTeacherLK))

            Me.RaisePropertyChanged("ReportTeacherID_DisplayName")
        End If


        ' This runs whether or not this call loaded anything, and True is returned in both cases,
        ' so failed fetches never show in the result.
        Await Me.LoadLookupsCompletedAsync()

        Return True
    End Function

#Region "Sub Forms"

#End Region

#End Region

#End Region

#End Region

End Class
