' Loads lookup data for the activity plan view model from server proxies, wraps each returned
' model in a lookup view model, and raises property change notifications so bound views refresh.
' LoadListLookupsAsync picks one of six pick lists by the enum value. It fetches that list only
' while its property is still Nothing, so the list is kept for later calls.
' EnsureVenueID_ContactLKLoadedAsync instead fetches a single contact for the current VenueID on
' every call. A failed reply in either method goes to DisplayErrorMessage and leaves the existing
' property untouched.
Imports System.Data.SqlTypes
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' Every case follows the same pattern, so only the Nothing guard decides whether a fetch
    ''' happens. To force a reload, a caller must set the list property back to Nothing first. An
    ''' enum value with no matching case does nothing.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMActivityPlanListLookupEnum) As Task

        Select Case ListLookup
            Case VMActivityPlanListLookupEnum.RegisterKey
                If Me.RegisterKeyLK Is Nothing Then
                    Dim Reply As ServerLKModelListReplyContext(Of LKRegisterKeyModel) = Await New RegisterKeyProxy(Me.UseMaster, False).RegisterKeyLookupAsync("")
                    ' On failure the list stays Nothing, so the next call for this lookup tries
                    ' the server again instead of keeping an empty cache.
                    If (Reply.Success = False) Then
                        DisplayErrorMessage("Error Loading RegisterKey Lookup", Reply.ErrorContext.ToString, True)
                        ' Exit Function ends the whole method here. Only one case ever runs, so
                        ' this skips nothing beyond this branch.
                        Exit Function
                    Else
                        ' The new list is filled completely before the notification below is
                        ' raised, so a view reacting to the change reads every item.
                        Me.RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
                        For Each LKModel As LKRegisterKeyModel In Reply.ModelList
                            Me.RegisterKeyLK.Add(New LKRegisterKeyViewModel() With {.LKRegisterKeyModel = LKModel})
                        Next
                        ' The string must match the property name exactly, or bound views will not
                        ' refresh.
                        Me.RaisePropertyChanged("RegisterKeyLK")
                    End If
                End If
            Case VMActivityPlanListLookupEnum.LeaveReason
                If Me.LeaveReasonLK Is Nothing Then
                    ' This is the same guarded fetch and wrap as RegisterKey, cached in
                    ' LeaveReasonLK.
                    Dim Reply As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await New LeaveReasonProxy(Me.UseMaster, False).LeaveReasonLookupAsync("")
                    If (Reply.Success = False) Then
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", Reply.ErrorContext.ToString, True)
                        Exit Function
                    Else
                        Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                        For Each LKModel As LKLeaveReasonModel In Reply.ModelList
                            Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel() With {.LKLeaveReasonModel = LKModel})
                        Next
                        Me.RaisePropertyChanged("LeaveReasonLK")
                    End If
                End If
            Case VMActivityPlanListLookupEnum.AcademicYearTerm
                If Me.AcademicYearTermLK Is Nothing Then
                    Dim Reply As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await New AcademicYearTermProxy(Me.UseMaster, False).AcademicYearTermLookupAsync("")
                    If (Reply.Success = False) Then
                        DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", Reply.ErrorContext.ToString, True)
                        Exit Function
                    Else
                        Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                        For Each LKModel As LKAcademicYearTermModel In Reply.ModelList
                            Me.AcademicYearTermLK.Add(New LKAcademicYearTermViewModel() With {.LKAcademicYearTermModel = LKModel})
                        Next
                        Me.RaisePropertyChanged("AcademicYearTermLK")
                    End If
                End If
            Case VMActivityPlanListLookupEnum.Teacher
                If Me.TeacherLK Is Nothing Then
                    ' Teacher and TeacherContract are cached separately, so loading one does not
                    ' load the other.
                    Dim Reply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("")
                    If (Reply.Success = False) Then
                        DisplayErrorMessage("Error Loading Teacher Lookup", Reply.ErrorContext.ToString, True)
                        Exit Function
                    Else
                        Me.TeacherLK = New List(Of LKTeacherViewModel)
                        For Each LKModel As LKTeacherModel In Reply.ModelList
                            Me.TeacherLK.Add(New LKTeacherViewModel() With {.LKTeacherModel = LKModel})
                        Next
                        Me.RaisePropertyChanged("TeacherLK")
                    End If
                End If
            Case VMActivityPlanListLookupEnum.TeacherContract
                If Me.TeacherContractLK Is Nothing Then
                    Dim Reply As ServerLKModelListReplyContext(Of LKTeacherContractModel) = Await New TeacherContractProxy(Me.UseMaster, False).TeacherContractLookupAsync("")
                    If (Reply.Success = False) Then
                        DisplayErrorMessage("Error Loading TeacherContract Lookup", Reply.ErrorContext.ToString, True)
                        Exit Function
                    Else
                        Me.TeacherContractLK = New List(Of LKTeacherContractViewModel)
                        For Each LKModel As LKTeacherContractModel In Reply.ModelList
                            Me.TeacherContractLK.Add(New LKTeacherContractViewModel() With {.LKTeacherContractModel = LKModel})
                        Next
                        Me.RaisePropertyChanged("TeacherContractLK")
                    End If
                End If
            Case VMActivityPlanListLookupEnum.TaskResult
                If Me.TaskResultLK Is Nothing Then
                    ' This is the last case. Its failure branch exits just as the earlier cases
                    ' do.
                    Dim Reply As ServerLKModelListReplyContext(Of LKTaskResultModel) = Await New TaskResultProxy(Me.UseMaster, False).TaskResultLookupAsync("")
                    If (Reply.Success = False) Then
                        DisplayErrorMessage("Error Loading TaskResult Lookup", Reply.ErrorContext.ToString, True)
                        Exit Function
                    Else
                        Me.TaskResultLK = New List(Of LKTaskResultViewModel)
                        For Each LKModel As LKTaskResultModel In Reply.ModelList
                            Me.TaskResultLK.Add(New LKTaskResultViewModel() With {.LKTaskResultModel = LKModel})
                        Next
                        Me.RaisePropertyChanged("TaskResultLK")
                    End If
                End If
        End Select

    End Function

    ''' <summary>
    ''' Unlike the pick lists, this has no Nothing guard and refetches on every call, so the contact
    ''' follows the current VenueID.
    ''' </summary>
    Public Async Function EnsureVenueID_ContactLKLoadedAsync() As Task
        ' GetValueOrDefault passes the default value of VenueID's type when VenueID is Nothing, so
        ' a request is still made rather than skipped. Unlike the list proxies, this proxy is
        ' built from UseMaster alone.
        Dim Reply As ServerLKModelReplyContext(Of LKContactModel) = Await New ContactProxy(Me.UseMaster).ContactLookupItemAsync(Me.VenueID.GetValueOrDefault)
        ' On failure the previous contact entry is left in place, so the lookup may still hold the
        ' contact for an earlier VenueID.
        If (Reply.Success = False) Then
            ' Unlike the pick-list errors, no third argument is passed to DisplayErrorMessage
            ' here.
            DisplayErrorMessage("Error Reloading VenueID_Contact Lookup", Reply.ErrorContext.ToString)
            Exit Function
        Else

            ' A new view model replaces the old one rather than updating it in place. Bindings
            ' therefore rely on the notifications below to pick up the change.
            Me.VenueID_ContactLK = New LKContactViewModel() With {.LKContactModel = Reply.Model}

            Me.RaisePropertyChanged("VenueID_ContactLK")
            ' VenueID_ContactLK_Items is raised as well, so bindings on that name refresh after
            ' each reload. Both names must match their properties exactly.
            Me.RaisePropertyChanged("VenueID_ContactLK_Items")
        End If
    End Function


End Class
