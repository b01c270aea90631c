' Loads, once per collection, the lookup lists that non-working-time entries draw on: academic
' years, leave types and service types. Each proxy lookup is called with an empty string, and each
' returned model is wrapped in its lookup view model. A failed reply leaves that lookup as an
' empty list. After each list is stored, change notifications refresh the bound available-list and
' display-name properties.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


        ' Once LookupsLoaded is set, later calls skip all loading and return True straight away.
        If Not LookupsLoaded Then

            ' A dependency view model makes no server calls, but it is still marked as loaded
            ' below, so it never fetches these lookups later.
            If Not IsDependancyViewModel Then

                ' The three lookups are awaited one after another, so their delays add up.
                Dim academicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                Dim academicYearList As New List(Of LKAcademicYearViewModel)
                ' The reply is cast to ServerReplyContext to read its Success flag.
                If DirectCast(academicYearReply, ServerReplyContext).Success Then
                    For Each lKModel As LKAcademicYearModel In academicYearReply.ModelList

                        academicYearList.Add(New LKAcademicYearViewModel With
                                                  {
                                                  .LKAcademicYearModel = lKModel
                                                  }
                                            )
                    Next
                    AcademicYearLK = academicYearList
                Else
                    ' On failure the lookup becomes an empty list, so callers enumerating it need
                    ' no Nothing check.
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If
                ' The notification comes after the assignment, so bindings read the new list.
                RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
                RaisePropertyChanged("AcademicYear_DisplayName")

                Dim leaveTypeReply As ServerLKModelListReplyContext(Of LKLeaveTypeModel) = Await New LeaveTypeProxy(UseMaster, False).LeaveTypeLookupAsync("")
                Dim leaveTypeList As New List(Of LKLeaveTypeViewModel)
                If DirectCast(leaveTypeReply, ServerReplyContext).Success Then
                    For Each lKModel As LKLeaveTypeModel In leaveTypeReply.ModelList

                        leaveTypeList.Add(New LKLeaveTypeViewModel With
                                                  {
                                                  .LKLeaveTypeModel = lKModel
                                                  }
                                            )
                    Next
                    LeaveTypeLK = leaveTypeList
                Else
                    LeaveTypeLK = New List(Of LKLeaveTypeViewModel)
                End If
                RaisePropertyChanged(NameOf(AvailableLeaveTypeLK))
                RaisePropertyChanged("LeaveType_DisplayName")

                Dim serviceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("")
                Dim serviceTypeList As New List(Of LKServiceTypeViewModel)
                If DirectCast(serviceTypeReply, ServerReplyContext).Success Then
                    For Each lKModel As LKServiceTypeModel In serviceTypeReply.ModelList

                        serviceTypeList.Add(New LKServiceTypeViewModel With
                                                  {
                                                  .LKServiceTypeModel = lKModel
                                                  }
                                            )
                    Next
                    ServiceTypeLK = serviceTypeList
                Else
                    ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                End If
                RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
                RaisePropertyChanged("ServiceType_DisplayName")

            End If

            ' This is set even when any of the three replies failed, so failed lookups are not
            ' retried by calling again.
            LookupsLoaded = True

        End If

        ' The result is True on every path and does not report whether a lookup failed.
        Return True

    End Function


    ''' <summary>
    ''' Contact is 0, ServiceType is 1 and Organisation is 2. The aliases below equal Contact, so
    ''' comparisons cannot tell them apart, and ToString on 0 may give any of those names.
    ''' </summary>
    Public Enum NonWorkingTimeTypeEnum
        Contact
        ServiceType
        Organisation
        ' The pieces' further names for a contact's non-working time.
        RecurrencePerson = Contact
        ContactID = Contact
    End Enum

End Class
