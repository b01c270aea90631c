' Lazily fills the lookup lists that an activity plan list binds to, and loads the diary for the
' current schedule owner. A caller picks one lookup by enum value. Its property acts as the cache:
' while it is Nothing, the matching proxy is queried and each returned model is wrapped in a
' lookup view model. A failed reply shows an error and leaves the property Nothing, so a later
' call for it tries again. The diary loader picks a loader by ScheduleOwnerType and then tells
' bindings that ScheduleAppointments changed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports System.IO.Compression

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel
#Region " List Lookups "

    ''' <summary>
    ''' Each call loads at most one lookup. An enum value with no matching case falls through the
    ''' Select and does nothing.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMActivityPlanListLookupEnum) As Task
        Select Case ListLookup

            Case VMActivityPlanListLookupEnum.RegisterKey
                ' A non-Nothing list means the lookup is already loaded, so the proxy is not
                ' called again. To force a reload, set the property back to Nothing first.
                If Me.RegisterKeyLK IsNot Nothing Then Exit Function

                Dim RegisterKeyReply = Await New RegisterKeyProxy(UseMaster, False).RegisterKeyLookupAsync("")
                If RegisterKeyReply.Success = False Then
                    ' Exiting here keeps RegisterKeyLK at Nothing and raises no change
                    ' notification, so bound views keep whatever they showed before.
                    BaseViewModel.DisplayErrorMessage("Error Loading RegisterKey Lookup", RegisterKeyReply.ErrorContext.ToString(), True)
                    Exit Function
                Else
                    ' A fresh list is assigned before filling. An empty ModelList still yields a
                    ' non-Nothing empty list, which counts as loaded and blocks later reloads.
                    Me.RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
                    For Each d In RegisterKeyReply.ModelList
                        Me.RegisterKeyLK.Add(New LKRegisterKeyViewModel With {.LKRegisterKeyModel = d})
                    Next

                    ' Raised only after the loop so bindings read the complete list. The name is
                    ' passed as a string, so renaming the property means updating this literal
                    ' too.
                    Me.RaisePropertyChanged("RegisterKeyLK")
                    Exit Function
                End If

            Case VMActivityPlanListLookupEnum.LeaveReason
                ' Same cache-then-fetch pattern as RegisterKey. Every case follows this order:
                ' check cache, call proxy, handle failure, build list, notify.
                If Me.LeaveReasonLK IsNot Nothing Then Exit Function

                Dim LeaveReasonReply = Await New LeaveReasonProxy(UseMaster, False).LeaveReasonLookupAsync("")
                If LeaveReasonReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", LeaveReasonReply.ErrorContext.ToString(), True)
                    Exit Function
                Else
                    Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                    For Each d In LeaveReasonReply.ModelList
                        Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = d})
                    Next
                    ' Notification follows the fill for the same reason as RegisterKeyLK.
                    Me.RaisePropertyChanged("LeaveReasonLK")
                    Exit Function
                End If

            Case VMActivityPlanListLookupEnum.AcademicYearTerm
                ' A failed AcademicYearTerm load leaves this Nothing, so the next request for it
                ' retries the proxy call.
                If Me.AcademicYearTermLK IsNot Nothing Then Exit Function

                Dim LkReply = Await New AcademicYearTermProxy(UseMaster, False).AcademicYearTermLookupAsync("")
                If LkReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", LkReply.ErrorContext.ToString(), True)
                    Exit Function
                Else
                    Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                    For Each d In LkReply.ModelList
                        Me.AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = d})
                    Next
                    Me.RaisePropertyChanged("AcademicYearTermLK")
                    Exit Function
                End If

            Case VMActivityPlanListLookupEnum.Teacher
                If Me.TeacherLK IsNot Nothing Then Exit Function

                Dim TeacherReply = Await New TeacherProxy(UseMaster, False).TeacherLookupAsync("")
                If TeacherReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading Teacher Lookup", TeacherReply.ErrorContext.ToString(), True)
                    Exit Function
                Else
                    Me.TeacherLK = New List(Of LKTeacherViewModel)
                    For Each d In TeacherReply.ModelList
                        Me.TeacherLK.Add(New LKTeacherViewModel With {.LKTeacherModel = d})
                    Next
                    ' TeacherLK is only notified once it is fully populated.
                    Me.RaisePropertyChanged("TeacherLK")
                    Exit Function
                End If

            Case VMActivityPlanListLookupEnum.TeacherContract
                If Me.TeacherContractLK IsNot Nothing Then Exit Function

                Dim Reply = Await New TeacherContractProxy(UseMaster, False).TeacherContractLookupAsync("")
                If Reply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading TeacherContract Lookup", Reply.ErrorContext.ToString(), True)
                    Exit Function
                Else
                    Me.TeacherContractLK = New List(Of LKTeacherContractViewModel)
                    For Each d In Reply.ModelList
                        Me.TeacherContractLK.Add(New LKTeacherContractViewModel With {.LKTeacherContractModel = d})
                    Next
                    ' Same notification step as the other lookups, keyed by the literal property
                    ' name.
                    Me.RaisePropertyChanged("TeacherContractLK")
                    Exit Function
                End If

            Case VMActivityPlanListLookupEnum.TaskResult
                ' TaskResult uses the same caching rule: a filled TaskResultLK returns at once.
                If Me.TaskResultLK IsNot Nothing Then Exit Function

                Dim TeacherContractReply = Await New TaskResultProxy(UseMaster, False).TaskResultLookupAsync("")
                If TeacherContractReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Error Loading TaskResult Lookup", TeacherContractReply.ErrorContext.ToString(), True)
                    Exit Function
                Else
                    Me.TaskResultLK = New List(Of LKTaskResultViewModel)
                    For Each d In TeacherContractReply.ModelList
                        Me.TaskResultLK.Add(New LKTaskResultViewModel With {.LKTaskResultModel = d})
                    Next
                    ' Raised after the TaskResultLK loop, as in the other cases.
                    Me.RaisePropertyChanged("TaskResultLK")
                    Exit Function
                End If


        End Select

    End Function

#End Region
#Region " Property Groups "

#End Region

    ''' <summary>
    ''' Room and Venue share one venue loader. A ScheduleOwnerType matching none of the branches
    ''' loads nothing but still reaches the notification below.
    ''' </summary>
    Private Async Function LoadDiaryFromDateRangeAsync() As Task
        If Me.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Teacher Then
            Await Me.LoadTeacherDiaryForDateRangeAsync()
        ElseIf Me.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Room OrElse
               Me.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Venue Then
            Await Me.LoadVenueDiaryForDateRangeAsync()
        ElseIf Me.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Group Then
            Await Me.LoadGroupDiaryForDateRangeAsync()
        ElseIf Me.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Event Then
            Await Me.LoadEventDiaryForDateRangeAsync()
        End If
        ' Raised after whichever loader ran, even when no branch matched. Views bound to
        ' ScheduleAppointments therefore re-read it after every call.
        Me.RaisePropertyChanged("ScheduleAppointments")

    End Function
End Class
