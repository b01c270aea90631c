' Loads the exam session's lookup lists on demand. One async method picks a list by enum value and
' fills it only while that list's property is still Nothing. Each branch builds a data proxy with
' UseMaster and awaits its lookup call. It then wraps every returned model in the matching lookup
' view model and raises PropertyChanged for that list so bindings refresh. A failed call shows an
' error and leaves the list Nothing, so the next call for the same list tries again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "VM Members"
#End Region

    ''' <summary>
    ''' Picks which list LoadListLookupsAsync fills; each member has its own Case branch there.
    ''' </summary>
    Public Enum VMExamSessionListLookupEnum
        DiscountCode
        LeaveReason
        EthnicGroup
        Subject
    End Enum
#Region "Subrecords"
    ''' <summary>
    ''' Values follow declaration order, so tabDetail is 0 and tabStatistics is 4.
    ''' </summary>
    Private Enum TabIndexEnum
        tabDetail
        tabApplicants
        tabInstructions
        tabCatalogue
        tabStatistics
    End Enum
    ''' <summary>
    ''' Numbered apart from TabIndexEnum: here tabTimeSlots is 0 and tabApplicants is 1.
    ''' </summary>
    Private Enum TimeSlotTabIndexEnum
        tabTimeSlots
        tabApplicants
    End Enum
#End Region


#Region "Lookups"
    ''' <summary>
    ''' After a list has loaded, later calls for it skip the proxy entirely because of the Nothing
    ''' check, so the lookup is fetched at most once per instance on success.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMExamSessionListLookupEnum) As Task
        Select Case ListLookup
            Case VMExamSessionListLookupEnum.LeaveReason
                'Our LookupValues are loaded once we have a list to load for...
                If LeaveReasonLK Is Nothing Then
                    Dim result = Await New LeaveReasonProxy(UseMaster, False).LeaveReasonLookupAsync("")
                    If Not result.Success Then
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", result.ErrorContext.ToString, True)
                    Else
                        ' The new list is assigned before it is filled, but the change
                        ' notification is raised only after the loop, so listeners reacting to the
                        ' event see the complete list.
                        LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                        For Each Entry In result.ModelList
                            LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = Entry})
                        Next
                        RaisePropertyChanged(NameOf(LeaveReasonLK))
                    End If
                End If
            Case VMExamSessionListLookupEnum.EthnicGroup
                If EthnicGroupLK Is Nothing Then
                    Dim result = Await New EthnicGroupProxy(UseMaster, False).EthnicGroupLookupAsync("")
                    If Not result.Success Then
                        DisplayErrorMessage("Error Loading EthnicGroup Lookup", result.ErrorContext.ToString, True)
                    Else
                        EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
                        For Each Entry In result.ModelList
                            EthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = Entry})
                        Next
                        RaisePropertyChanged(NameOf(EthnicGroupLK))
                    End If
                End If
            Case VMExamSessionListLookupEnum.Subject
                If SubjectLK Is Nothing Then
                    Dim result = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("")
                    If Not result.Success Then
                        DisplayErrorMessage("Error Loading Subject Lookup", result.ErrorContext.ToString, True)
                    Else
                        SubjectLK = New List(Of LKSubjectViewModel)
                        For Each Entry In result.ModelList
                            SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = Entry})
                        Next
                        RaisePropertyChanged(NameOf(SubjectLK))
                    End If
                End If
            Case VMExamSessionListLookupEnum.DiscountCode
                If DiscountCodeLK Is Nothing Then
                    Dim result = Await New DiscountCodeProxy(UseMaster, False).DiscountCodeLookupAsync("")
                    If Not result.Success Then
                        DisplayErrorMessage("Error Loading DiscountCode Lookup", result.ErrorContext.ToString, True)
                    Else
                        DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                        For Each Entry In result.ModelList
                            DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = Entry})
                        Next
                        RaisePropertyChanged(NameOf(DiscountCodeLK))
                    End If
                End If
            ' Every enum member has its own branch, so this runs only for an integer cast to the
            ' enum outside its defined values, and it does nothing.
            Case Else

        End Select
    End Function
#End Region

End Class
