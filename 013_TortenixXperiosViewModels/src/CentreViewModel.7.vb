' Fills, on demand, the lookup lists that a centre screen binds to, one list per value of
' VMCentreListLookupEnum. LoadListLookupsAsync picks the list named by its argument. If that list
' is still Nothing, it asks the matching proxy for its lookup models, wraps each model in a lookup
' view model, and then raises a property change for that list. A failed call shows an error
' through BaseViewModel.DisplayErrorMessage and leaves the list Nothing, while a loaded list is
' never fetched again by this method. Callers can therefore ask for a lookup repeatedly without
' extra proxy calls.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    ''' 
    ''' LoadListLookups
    ''' 

    Public Async Function LoadListLookupsAsync(ListLookup As VMCentreListLookupEnum) As Task

        ' Each of the twelve cases runs the same steps against its own property and proxy, so a
        ' change to the loading pattern must be repeated in every case. An enum value with no case
        ' here falls through the Select with nothing loaded, and the returned task simply
        ' completes.
        Select Case ListLookup
            Case VMCentreListLookupEnum.AcademicYear
                ' AcademicYear
                If AcademicYearLK Is Nothing Then
                    ' The Nothing check above is the only guard. Two calls for the same lookup
                    ' that both start before the first await finishes will both reach the proxy,
                    ' and whichever finishes last leaves its list in the property.
                    Dim proxy As New AcademicYearProxy(UseMaster, False)
                    ' Every case passes the same empty argument to its lookup call and the same
                    ' UseMaster and False values to its proxy constructor, so all lookups are
                    ' fetched the same way.
                    Dim msg = Await proxy.AcademicYearLookupAsync("")
                    If msg.Success = False Then
                        ' On failure nothing is assigned, so the property stays Nothing and the
                        ' next call for this lookup tries the proxy again. The message joins a
                        ' fixed title with the text of msg.ErrorContext.
                        BaseViewModel.DisplayErrorMessage("Error Loading AcademicYear Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ' A success that returns no models still assigns an empty, non-Nothing
                        ' list, which stops later calls from refetching.
                        AcademicYearLK = New List(Of LKAcademicYearViewModel)
                        ' Order is kept: if the proxy returns three models, AcademicYearLK ends up
                        ' with three view models, the first wrapping the first model, and so on.
                        For Each am In msg.ModelList
                            AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = am})
                        Next
                        ' Raised only after the loop, so a listener reacting to this notification
                        ' reads the finished list rather than a partly filled one.
                        RaisePropertyChanged(NameOf(AcademicYearLK))

                    End If
                End If

            Case VMCentreListLookupEnum.JobRole
                ' Same guard, fetch, wrap and notify sequence as the AcademicYear case, here for
                ' JobRoleLK.
                If JobRoleLK Is Nothing Then
                    Dim proxy As New JobRoleProxy(UseMaster, False)
                    Dim msg = Await proxy.JobRoleLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading JobRole Lookup", msg.ErrorContext.ToString, True)
                    Else

                        JobRoleLK = New List(Of LKJobRoleViewModel)
                        For Each am In msg.ModelList
                            JobRoleLK.Add(New LKJobRoleViewModel With {.LKJobRoleModel = am})
                        Next
                        RaisePropertyChanged(NameOf(JobRoleLK))

                    End If
                End If

            Case VMCentreListLookupEnum.Activity
                If ActivityLK Is Nothing Then
                    Dim proxy As New ActivityProxy(UseMaster, False)
                    Dim msg = Await proxy.ActivityLookupAsync("")
                    ' As in every case, the Success flag alone decides between the error path and
                    ' filling the list.
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Activity Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ActivityLK = New List(Of LKActivityViewModel)
                        For Each am In msg.ModelList
                            ActivityLK.Add(New LKActivityViewModel With {.LKActivityModel = am})
                        Next
                        RaisePropertyChanged(NameOf(ActivityLK))

                    End If
                End If

            Case VMCentreListLookupEnum.ServiceType
                If ServiceTypeLK Is Nothing Then
                    Dim proxy As New ServiceTypeProxy(UseMaster, False)
                    Dim msg = Await proxy.ServiceTypeLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ServiceType Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                        For Each am In msg.ModelList
                            ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = am})
                        Next
                        RaisePropertyChanged(NameOf(ServiceTypeLK))

                    End If
                End If

            Case VMCentreListLookupEnum.Subject
                If SubjectLK Is Nothing Then
                    Dim proxy As New SubjectProxy(UseMaster, False)
                    Dim msg = Await proxy.SubjectLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Subject Lookup", msg.ErrorContext.ToString, True)
                    Else

                        SubjectLK = New List(Of LKSubjectViewModel)
                        ' Example: a first call with Subject that succeeds with five models sets
                        ' SubjectLK to five LKSubjectViewModel items. A second call with Subject
                        ' finds SubjectLK set and returns without touching SubjectProxy.
                        For Each am In msg.ModelList
                            SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = am})
                        Next
                        RaisePropertyChanged(NameOf(SubjectLK))

                    End If
                End If

            Case VMCentreListLookupEnum.LedgerCode
                If LedgerCodeLK Is Nothing Then
                    Dim proxy As New LedgerCodeProxy(UseMaster, False)
                    Dim msg = Await proxy.LedgerCodeLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading LedgerCode Lookup", msg.ErrorContext.ToString, True)
                    Else

                        LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                        For Each am In msg.ModelList
                            LedgerCodeLK.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = am})
                        Next
                        RaisePropertyChanged(NameOf(LedgerCodeLK))

                    End If
                End If

            Case VMCentreListLookupEnum.ActivityCancelReason
                If ActivityCancelReasonLK Is Nothing Then
                    Dim proxy As New ActivityCancelReasonProxy(UseMaster, False)
                    Dim msg = Await proxy.ActivityCancelReasonLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ActivityCancelReason Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ActivityCancelReasonLK = New List(Of LKActivityCancelReasonViewModel)
                        For Each am In msg.ModelList
                            ActivityCancelReasonLK.Add(New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = am})
                        Next
                        RaisePropertyChanged(NameOf(ActivityCancelReasonLK))

                    End If
                End If

            Case VMCentreListLookupEnum.Group
                If GroupLK Is Nothing Then
                    Dim proxy As New GroupProxy(UseMaster, False)
                    Dim msg = Await proxy.GroupLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Group Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ' Each LKGroupViewModel is created with only LKGroupModel set through the
                        ' object initializer; nothing else on the wrapper is configured here.
                        GroupLK = New List(Of LKGroupViewModel)
                        For Each am In msg.ModelList
                            GroupLK.Add(New LKGroupViewModel With {.LKGroupModel = am})
                        Next
                        RaisePropertyChanged(NameOf(GroupLK))

                    End If
                End If

            Case VMCentreListLookupEnum.ActivitySection
                If ActivitySectionLK Is Nothing Then
                    Dim proxy As New ActivitySectionProxy(UseMaster, False)
                    Dim msg = Await proxy.ActivitySectionLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ActivitySection Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ActivitySectionLK = New List(Of LKActivitySectionViewModel)
                        For Each am In msg.ModelList
                            ActivitySectionLK.Add(New LKActivitySectionViewModel With {.LKActivitySectionModel = am})
                        Next
                        RaisePropertyChanged(NameOf(ActivitySectionLK))

                    End If
                End If

            Case VMCentreListLookupEnum.ActivityLevel
                If ActivityLevelLK Is Nothing Then
                    ' ActivityLevel has its own proxy and its own property, like the other
                    ' activity-related lookups, so loading one of them never fills another.
                    Dim proxy As New ActivityLevelProxy(UseMaster, False)
                    Dim msg = Await proxy.ActivityLevelLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ActivityLevel Lookup", msg.ErrorContext.ToString, True)
                    Else

                        ActivityLevelLK = New List(Of LKActivityLevelViewModel)
                        For Each am In msg.ModelList
                            ActivityLevelLK.Add(New LKActivityLevelViewModel With {.LKActivityLevelModel = am})
                        Next
                        RaisePropertyChanged(NameOf(ActivityLevelLK))

                    End If
                End If

            Case VMCentreListLookupEnum.User
                ' User
                If UserLK Is Nothing Then
                    ' UserLK is filled from UserProxy exactly like the other lists, so a failed
                    ' user lookup also shows its own titled error and is retried on the next call.
                    Dim proxy As New UserProxy(UseMaster, False)
                    Dim msg = Await proxy.UserLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading User Lookup", msg.ErrorContext.ToString, True)
                    Else

                        UserLK = New List(Of LKUserViewModel)
                        For Each am In msg.ModelList
                            UserLK.Add(New LKUserViewModel With {.LKUserModel = am})
                        Next
                        RaisePropertyChanged(NameOf(UserLK))

                    End If
                End If

            Case VMCentreListLookupEnum.VenueRoom
                ' VenueRoom is the last case and the Select ends after it, so one call loads at
                ' most one lookup; loading several needs one call, and one await, for each.
                If VenueRoomLK Is Nothing Then
                    Dim proxy As New VenueRoomProxy(UseMaster, False)
                    Dim msg = Await proxy.VenueRoomLookupAsync("")
                    If msg.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading VenueRoom Lookup", msg.ErrorContext.ToString, True)
                    Else

                        VenueRoomLK = New List(Of LKVenueRoomViewModel)
                        For Each am In msg.ModelList
                            VenueRoomLK.Add(New LKVenueRoomViewModel With {.LKVenueRoomModel = am})
                        Next
                        ' This final notification, like every other one in the method, names only
                        ' the list just built, so bindings to the other lookup lists are not
                        ' refreshed.
                        RaisePropertyChanged(NameOf(VenueRoomLK))

                    End If
                End If

        End Select

    End Function

End Class
