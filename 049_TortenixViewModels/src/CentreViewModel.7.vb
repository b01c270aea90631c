' Fills the centre record card's lookup lists on demand. Each lookup is loaded from its own data
' proxy only the first time it is asked for, and is kept for later calls. Each call handles one
' lookup, chosen by a vmCentreListLookupEnum value. Every branch follows the same steps: check the
' cached list, request the lookup, then either show an error or wrap each returned model in a
' lookup view model. Once the list is filled, a property-change notification tells the bound UI to
' read it.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class CentreViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.CentreModel)
    Implements IContactTypeViewModel

#Region " List Lookups "
    ''' <summary>
    ''' Loads at most one lookup per call, picked by ListLookup. An enum value that no Case names
    ''' falls through the Select and does nothing. Callers await the returned Task so that the list
    ''' is filled before they read it.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmCentreListLookupEnum) As Task
        Select Case ListLookup
            Case vmCentreListLookupEnum.JobRole
                ' A Nothing list is the only signal that loading is still needed. After one
                ' successful load the branch skips the proxy entirely, so the data is fetched at
                ' most once per view model unless the property is reset elsewhere.
                If Me.JobRoleLK Is Nothing Then
                    Dim proxy As New JobRoleProxy
                    ' Every lookup request in this method passes the same pair of arguments, an
                    ' empty string and False, so the branches differ only in proxy, list and
                    ' property name.
                    Dim reply = Await proxy.JobRoleLookupAsync("", False)
                    ' On failure the list is not assigned and stays Nothing. A later call for the
                    ' same lookup therefore tries the proxy again instead of keeping an empty
                    ' list.
                    If Not reply.Success Then
                        ' The message title names the lookup, and the reply's ErrorContext text
                        ' becomes the detail shown to the user.
                        DisplayErrorMessage("Error Loading JobRole Lookup", reply.ErrorContext.ToString)

                    Else
                        ' The list is created only after a successful reply. An empty ModelList
                        ' still yields a non-Nothing empty list, so that lookup is not requested
                        ' again.
                        Me.JobRoleLK = New List(Of LKJobRoleViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKJobRoleViewModel
                            ' Each model from the reply is wrapped in its own view model, keeping
                            ' the order the proxy returned.
                            vm.LKJobRoleModel = m
                            Me.JobRoleLK.Add(vm)
                        Next
                        ' The notification is raised only after every item has been added, so
                        ' bindings see the complete list. The string must match the property name
                        ' exactly or bound controls will not refresh.
                        RaisePropertyChanged("JobRoleLK")
                    End If
                End If

            ' Same steps as JobRole, applied to the Activity lookup through ActivityProxy.
            Case vmCentreListLookupEnum.Activity
                If Me.ActivityLK Is Nothing Then
                    Dim proxy As New ActivityProxy
                    Dim reply = Await proxy.ActivityLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading Activity Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.ActivityLK = New List(Of LKActivityViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKActivityViewModel
                            vm.LKActivityModel = m
                            Me.ActivityLK.Add(vm)
                        Next
                        RaisePropertyChanged("ActivityLK")
                    End If
                End If

            ' Worked example: the first call with ServiceType gets a successful reply holding
            ' three models. ServiceTypeLK then holds three view models and ServiceTypeLK is
            ' raised. A second call finds the list set and returns without contacting the proxy.
            Case vmCentreListLookupEnum.ServiceType
                If Me.ServiceTypeLK Is Nothing Then
                    Dim proxy As New ServiceTypeProxy
                    Dim reply = Await proxy.ServiceTypeLookupAsync("", False)
                    ' If this reply fails, ServiceTypeLK keeps whatever it held before, which is
                    ' Nothing here because of the check above.
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading ServiceType Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKServiceTypeViewModel
                            vm.LKServiceTypeModel = m
                            Me.ServiceTypeLK.Add(vm)
                        Next
                        RaisePropertyChanged("ServiceTypeLK")
                    End If
                End If

            ' Subject loads through SubjectProxy, with the same caching and error handling as the
            ' other branches.
            Case vmCentreListLookupEnum.Subject
                If Me.SubjectLK Is Nothing Then
                    Dim proxy As New SubjectProxy
                    Dim reply = Await proxy.SubjectLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading Subject Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.SubjectLK = New List(Of LKSubjectViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKSubjectViewModel
                            vm.LKSubjectModel = m
                            Me.SubjectLK.Add(vm)
                        Next
                        RaisePropertyChanged("SubjectLK")
                    End If
                End If

            ' LedgerCode entries are cached in LedgerCodeLK under the same once-only rule.
            Case vmCentreListLookupEnum.LedgerCode
                If Me.LedgerCodeLK Is Nothing Then
                    Dim proxy As New LedgerCodeProxy
                    Dim reply = Await proxy.LedgerCodeLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading LedgerCode Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKLedgerCodeViewModel
                            vm.LKLedgerCodeModel = m
                            Me.LedgerCodeLK.Add(vm)
                        Next
                        RaisePropertyChanged("LedgerCodeLK")
                    End If
                End If

            ' ActivityCancelReason follows the same pattern. Its error title is built the same
            ' way, from the lookup's name.
            Case vmCentreListLookupEnum.ActivityCancelReason
                If Me.ActivityCancelReasonLK Is Nothing Then
                    Dim proxy As New ActivityCancelReasonProxy
                    Dim reply = Await proxy.ActivityCancelReasonLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading ActivityCancelReason Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.ActivityCancelReasonLK = New List(Of LKActivityCancelReasonViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKActivityCancelReasonViewModel
                            vm.LKActivityCancelReasonModel = m
                            Me.ActivityCancelReasonLK.Add(vm)
                        Next
                        RaisePropertyChanged("ActivityCancelReasonLK")
                    End If
                End If

            ' The Group lookup fills GroupLK and notifies under the name GroupLK.
            Case vmCentreListLookupEnum.Group
                If Me.GroupLK Is Nothing Then
                    Dim proxy As New GroupProxy
                    Dim reply = Await proxy.GroupLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading Group Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.GroupLK = New List(Of LKGroupViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKGroupViewModel
                            vm.LKGroupModel = m
                            Me.GroupLK.Add(vm)
                        Next
                        RaisePropertyChanged("GroupLK")
                    End If
                End If

            ' ActivitySection is loaded lazily like the others, and a failure leaves it Nothing so
            ' it can be retried.
            Case vmCentreListLookupEnum.ActivitySection
                If Me.ActivitySectionLK Is Nothing Then
                    Dim proxy As New ActivitySectionProxy
                    Dim reply = Await proxy.ActivitySectionLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading ActivitySection Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKActivitySectionViewModel
                            vm.LKActivitySectionModel = m
                            Me.ActivitySectionLK.Add(vm)
                        Next
                        RaisePropertyChanged("ActivitySectionLK")
                    End If
                End If

            ' ActivityLevel entries are wrapped one by one into LKActivityLevelViewModel
            ' instances.
            Case vmCentreListLookupEnum.ActivityLevel
                If Me.ActivityLevelLK Is Nothing Then
                    Dim proxy As New ActivityLevelProxy
                    Dim reply = Await proxy.ActivityLevelLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading ActivityLevel Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKActivityLevelViewModel
                            vm.LKActivityLevelModel = m
                            Me.ActivityLevelLK.Add(vm)
                        Next
                        RaisePropertyChanged("ActivityLevelLK")
                    End If
                End If

            ' User lookup results are cached in UserLK. Calling this again with User after success
            ' does not refresh the list.
            Case vmCentreListLookupEnum.User
                If Me.UserLK Is Nothing Then
                    Dim proxy As New UserProxy
                    Dim reply = Await proxy.UserLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading User Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.UserLK = New List(Of LKUserViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKUserViewModel
                            vm.LKUserModel = m
                            Me.UserLK.Add(vm)
                        Next
                        RaisePropertyChanged("UserLK")
                    End If
                End If

            ' VenueRoom uses VenueRoomProxy, and its notification name must stay in step with the
            ' VenueRoomLK property.
            Case vmCentreListLookupEnum.VenueRoom
                If Me.VenueRoomLK Is Nothing Then
                    Dim proxy As New VenueRoomProxy
                    Dim reply = Await proxy.VenueRoomLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading VenueRoom Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.VenueRoomLK = New List(Of LKVenueRoomViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKVenueRoomViewModel
                            vm.LKVenueRoomModel = m
                            Me.VenueRoomLK.Add(vm)
                        Next
                        RaisePropertyChanged("VenueRoomLK")
                    End If
                End If

            ' AcademicYear is the last handled value. Supporting a new lookup means adding another
            ' Case with its own proxy, list property and matching notification name.
            Case vmCentreListLookupEnum.AcademicYear
                If Me.AcademicYearLK Is Nothing Then
                    Dim proxy As New AcademicYearProxy
                    Dim reply = Await proxy.AcademicYearLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading AcademicYear Lookup", reply.ErrorContext.ToString)

                    Else
                        Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
                        For Each m In reply.ModelList
                            Dim vm As New LKAcademicYearViewModel
                            vm.LKAcademicYearModel = m
                            Me.AcademicYearLK.Add(vm)
                        Next
                        RaisePropertyChanged("AcademicYearLK")
                    End If
                End If

        End Select

    End Function
#End Region

End Class
