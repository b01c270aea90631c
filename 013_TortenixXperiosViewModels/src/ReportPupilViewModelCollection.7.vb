' Loads the report-period and teacher lookups once per instance, calling each proxy's lookup with
' an empty filter and wrapping every returned model in a lookup view model. After each list is
' set, change notices for the available list and its display name let bound views refresh.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)

#Region "Lookup Collections"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Once set, the flag makes later calls return at once without calling the proxies again.
        If LookupsLoaded = True Then Return True
        ' A dependency view model skips loading, leaves both lists untouched and still reports
        ' success.
        If IsDependancyViewModel Then
            LookupsLoaded = True
            Return True
        End If


        Dim LKReportPeriodProxy As New ReportPeriodProxy(Me.UseMaster, False)
        Dim LKReportPeriodReply = Await LKReportPeriodProxy.ReportPeriodLookupAsync("")
        Dim LKReportPeriodViewModels As New List(Of LKReportPeriodViewModel)
        If LKReportPeriodReply.Success = True Then
            For Each ModelFromList In LKReportPeriodReply.ModelList
                Dim LKReportPeriodViewModel As New LKReportPeriodViewModel With {.LKReportPeriodModel = ModelFromList}
                LKReportPeriodViewModels.Add(LKReportPeriodViewModel)
            Next
            Me.ReportPeriodLK = LKReportPeriodViewModels
        Else
            ' A failed reply sets an empty list rather than leaving the property unchanged.
            Me.ReportPeriodLK = New List(Of LKReportPeriodViewModel)
        End If
        Me.RaisePropertyChanged("AvailableReportPeriodLK")
        Me.RaisePropertyChanged("ReportPeriod_DisplayName")
        Dim LKTeacherProxy As New TeacherProxy(Me.UseMaster, False)
        Dim LKTeacherReply = Await LKTeacherProxy.TeacherLookupAsync("")
        Dim LKTeacherViewModels As New List(Of LKTeacherViewModel)
        If LKTeacherReply.Success = True Then
            For Each ModelFromList In LKTeacherReply.ModelList
                Dim LKTeacherViewModel As New LKTeacherViewModel With {.LKTeacherModel = ModelFromList}
                LKTeacherViewModels.Add(LKTeacherViewModel)
            Next
            Me.TeacherLK = LKTeacherViewModels
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
        End If
        Me.RaisePropertyChanged("AvailableTeacherLK")
        Me.RaisePropertyChanged("ReportTeacherID_DisplayName")
        LookupsLoaded = True


        ' Returns True even when either reply failed, so callers cannot detect a failed load.
        Return True
    End Function
#End Region
End Class
