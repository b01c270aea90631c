' Loads the lookup lists and the booker lookup item that the hire view model exposes, and fetches
' each one from its data proxy only when it is not already held. LoadListLookups picks one list by
' enum value, wraps each returned model in a lookup view model, and raises a property change for
' that list once it is filled. EnsureBooker_BookerLKLoaded keeps the cached booker lookup in step
' with the Booker Id, and LoadBooker is a thin private entry to it. When a reply fails, both paths
' show an error and leave the cached value as it was, so a later call tries again.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.ComponentModel
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each case follows the same pattern: if the list already exists, skip it; otherwise await the
    ''' proxy's lookup and build a new list. An enum value with no matching case does nothing.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmHireListLookupEnum) As Task
        Select Case ListLookup
            Case vmHireListLookupEnum.Teacher
                ' The Nothing check means the list loads only once. After a successful load the
                ' list is kept, even when ModelList is empty, because an empty list is still not
                ' Nothing and so is not fetched again.
                If IsNothing(TeacherLK) Then
                    Dim proxy As New Tortenix.DataProxy.TeacherProxy
                    Dim vmReplyList = Await proxy.TeacherLookupAsync("", False)
                    ' On failure TeacherLK stays Nothing, so the next call for Teacher makes the
                    ' request again.
                    If vmReplyList.Success Then
                        TeacherLK = New List(Of LKTeacherViewModel)
                        For Each itm In vmReplyList.ModelList
                            Dim vm As New LKTeacherViewModel With {.LKTeacherModel = itm}
                            TeacherLK.Add(vm)
                        Next
                        ' Raised only after every item has been added, so anything bound to the
                        ' list reads it complete.
                        RaisePropertyChanged(NameOf(TeacherLK))
                    Else 'error
                        DisplayErrorMessage("Error Loading Teacher Lookup", vmReplyList.ErrorContext.ToString)
                    End If
                End If

            Case vmHireListLookupEnum.Pupil
                If IsNothing(PupilLK) Then
                    Dim proxy As New Tortenix.DataProxy.PupilProxy
                    Dim vmReplyList = Await proxy.PupilLookupAsync("", False)
                    ' As with the teacher list, a failed reply leaves PupilLK as Nothing and a
                    ' later call retries.
                    If vmReplyList.Success Then
                        PupilLK = New List(Of LKPupilViewModel)
                        For Each itm In vmReplyList.ModelList
                            Dim vm As New LKPupilViewModel With {.LKPupilModel = itm}
                            PupilLK.Add(vm)
                        Next
                        RaisePropertyChanged(NameOf(PupilLK))
                    Else 'error
                        DisplayErrorMessage("Error Loading Pupil Lookup", vmReplyList.ErrorContext.ToString)
                    End If
                End If

            Case vmHireListLookupEnum.School
                If IsNothing(SchoolLK) Then
                    Dim proxy As New Tortenix.DataProxy.SchoolProxy
                    Dim vmReplyList = Await proxy.SchoolLookupAsync("", False)
                    If vmReplyList.Success Then
                        SchoolLK = New List(Of LKSchoolViewModel)
                        For Each itm In vmReplyList.ModelList
                            Dim vm As New LKSchoolViewModel With {.LKSchoolModel = itm}
                            SchoolLK.Add(vm)
                        Next
                        RaisePropertyChanged(NameOf(SchoolLK))
                    Else 'error
                        DisplayErrorMessage("Error Loading School Lookup", vmReplyList.ErrorContext.ToString)
                    End If
                End If

            Case vmHireListLookupEnum.Group
                If IsNothing(GroupLK) Then
                    Dim proxy As New Tortenix.DataProxy.GroupProxy
                    Dim vmReplyList = Await proxy.GroupLookupAsync("", False)
                    ' A successful reply replaces nothing, since this branch is only reached while
                    ' GroupLK is still Nothing.
                    If vmReplyList.Success Then
                        GroupLK = New List(Of LKGroupViewModel)
                        For Each itm In vmReplyList.ModelList
                            Dim vm As New LKGroupViewModel With {.LKGroupModel = itm}
                            GroupLK.Add(vm)
                        Next
                        RaisePropertyChanged(NameOf(GroupLK))
                    Else 'error
                        DisplayErrorMessage("Error Loading Group Lookup", vmReplyList.ErrorContext.ToString)
                    End If
                End If

            Case vmHireListLookupEnum.Centre
                If IsNothing(CentreLK) Then
                    Dim proxy As New Tortenix.DataProxy.CentreProxy
                    Dim vmReplyList = Await proxy.CentreLookupAsync("", False)
                    If vmReplyList.Success Then
                        CentreLK = New List(Of LKCentreViewModel)
                        For Each itm In vmReplyList.ModelList
                            Dim vm As New LKCentreViewModel With {.LKCentreModel = itm}
                            CentreLK.Add(vm)
                        Next
                        RaisePropertyChanged(NameOf(CentreLK))
                    Else 'error
                        DisplayErrorMessage("Error Loading Centre Lookup", vmReplyList.ErrorContext.ToString)
                    End If
                End If

            ' Same pattern for contact tags; the list is created only on success and notified
            ' after it is filled.
            Case vmHireListLookupEnum.ContactTag
                If IsNothing(ContactTagLK) Then
                    Dim proxy As New Tortenix.DataProxy.ContactTagProxy
                    Dim vmReplyList = Await proxy.ContactTagLookupAsync("", False)
                    If vmReplyList.Success Then
                        ContactTagLK = New List(Of LKContactTagViewModel)
                        For Each itm In vmReplyList.ModelList
                            Dim vm As New LKContactTagViewModel With {.LKContactTagModel = itm}
                            ContactTagLK.Add(vm)
                        Next
                        RaisePropertyChanged(NameOf(ContactTagLK))
                    Else 'error
                        DisplayErrorMessage("Error Loading ContactTag Lookup", vmReplyList.ErrorContext.ToString)
                    End If
                End If
        End Select
    End Function

    Public Async Function EnsureBooker_BookerLKLoaded() As Task
        'this is called from
        '   booker 
        '   and imported-by Ids section
        'in the latter case, we only have an Id; and no model

        If Booker.HasValue AndAlso ((m_Booker_BookerLK Is Nothing) OrElse (m_Booker_BookerLK.ID <> Booker)) Then 'we need to load this (again?)
            ' Reached only when Booker has a value and either no item is cached or the cached ID
            ' differs. For example, if Booker changes from 5 to 7 while the cached ID is 5, a
            ' fetch follows. A cleared Booker leaves the cached item untouched.
            Dim proxy As New Tortenix.DataProxy.BookerProxy
            Dim vmReply = Await proxy.BookerLookupItemAsync(Booker.Value, False)
            ' On failure the previously cached item, if any, is kept, even when its ID no longer
            ' matches Booker.
            If Not vmReply.Success Then 'error
                DisplayErrorMessage("Lookup Booker", vmReply.ErrorContext, Nothing)
            Else 'update
                ' The backing field is set directly, so the two notifications below announce the
                ' change for Booker_BookerLK and for Booker_DisplayName.
                m_Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = vmReply.Model}
                RaisePropertyChanged(NameOf(Booker_BookerLK))
                RaisePropertyChanged(NameOf(Booker_DisplayName))
                ' Runs after the change notifications and passes the name of the lookup that now
                ' holds data.
                LookupPopulated(NameOf(Booker_BookerLK))
            End If
        End If
    End Function

    ''' <summary>
    ''' Awaits the same check-and-load, so no request is made when the cached item already matches
    ''' Booker.
    ''' </summary>
    Private Async Function LoadBooker() As Task
        Await EnsureBooker_BookerLKLoaded()
    End Function

End Class
