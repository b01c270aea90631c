' Loads lookup lists for a partial view model on demand, and declares private tab index
' enumerations plus a public enum that selects which list to load. LoadListLookupsAsync takes one
' enum value and fetches the matching list through its data proxy, passing UseMaster to the proxy.
' It wraps each returned model in a lookup view model and raises a property-changed notification
' so bound controls refresh. A failed reply shows an error message and leaves that list Nothing.
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Enumerations"
    ''' <summary>
    ''' Members take the values 0 to 3 in declaration order, so inserting or reordering members
    ''' changes the values of those that follow.
    ''' </summary>
    Private Enum OptionTabIndexEnum
        tabGenres
        tabSubject
        tabExamBoards
        tabTimeSlots
    End Enum

    ''' <summary>
    ''' Values run from tabDetail = 0 to tabTimeSlots = 8 in declaration order; the member name
    ''' tabTimeSlots is also used in the other tab enums, but each enum has its own values.
    ''' </summary>
    Private Enum TabIndexEnum
        tabDetail
        tabApplicants
        tabOptions
        tabItems
        tabInstructions
        tabEvidence
        tabCatalogue
        tabStatistics
        tabTimeSlots
    End Enum

    ''' <summary>
    ''' Here tabTimeSlots is 0 and tabApplicants is 1, unlike the values of the same names in the
    ''' other tab enums.
    ''' </summary>
    Private Enum TimeSlotTabIndexEnum
        tabTimeSlots
        tabApplicants
    End Enum

    ''' <summary>
    ''' Passed to LoadListLookupsAsync, where each member selects one Case; the order of the members
    ''' does not affect which list is loaded.
    ''' </summary>
    Public Enum VMAuditionListLookupEnum
        Pupil
        Debtor
        DiscountCode
        LeaveReason
        LearningDuration
        EthnicGroup
    End Enum
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Loads the RecordCard LookupLists for the specified enum type
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ByVal ListLookup As VMAuditionListLookupEnum) As Task
        ' Every Case follows the same pattern, and a value matching no Case completes without
        ' doing anything.
        Select Case ListLookup
            Case VMAuditionListLookupEnum.Debtor
                ' The Nothing check makes each load lazy and one-time: once a list is assigned,
                ' later calls for it return without contacting the server, and the list is only
                ' reloaded if it is set back to Nothing.
                If DebtorLK Is Nothing Then
                    Dim proxy As New DebtorProxy(UseMaster, False)
                    ' The method yields here until the proxy replies, so two overlapping calls can
                    ' both see Nothing and both load the list.
                    Dim limsr As ServerLKModelListReplyContext(Of LKDebtorModel) = Await proxy.DebtorLookupAsync("")
                    ' On failure the list is not assigned, so it stays Nothing and the next call
                    ' for this lookup tries the server again.
                    If Not limsr.Success Then
                        DisplayErrorMessage("Error Loading Debtor Lookup", limsr.ErrorContext.ToString, True)
                    Else
                        ' A new list is built and filled first, and the notification is raised
                        ' only after the loop, so listeners read the complete list.
                        DebtorLK = New List(Of LKDebtorViewModel)
                        For Each m As LKDebtorModel In limsr.ModelList
                            DebtorLK.Add(New LKDebtorViewModel With {.LKDebtorModel = m})
                        Next
                        RaisePropertyChanged(NameOf(DebtorLK))
                    End If
                End If
            Case VMAuditionListLookupEnum.DiscountCode
                If DiscountCodeLK Is Nothing Then
                    Dim proxy As New DiscountCodeProxy(UseMaster, False)
                    Dim limsr As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await proxy.DiscountCodeLookupAsync("")
                    If Not limsr.Success Then
                        DisplayErrorMessage("Error Loading DiscountCode Lookup", limsr.ErrorContext.ToString, True)
                    Else
                        DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                        For Each m As LKDiscountCodeModel In limsr.ModelList
                            DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = m})
                        Next
                        RaisePropertyChanged(NameOf(DiscountCodeLK))
                    End If
                End If
            Case VMAuditionListLookupEnum.LeaveReason
                If LeaveReasonLK Is Nothing Then
                    Dim proxy As New LeaveReasonProxy(UseMaster, False)
                    Dim limsr As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await proxy.LeaveReasonLookupAsync("")
                    If Not limsr.Success Then
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", limsr.ErrorContext.ToString, True)
                    Else
                        LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                        For Each m As LKLeaveReasonModel In limsr.ModelList
                            LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = m})
                        Next
                        RaisePropertyChanged(NameOf(LeaveReasonLK))
                    End If
                End If
            Case VMAuditionListLookupEnum.LearningDuration
                If LearningDurationLK Is Nothing Then
                    Dim proxy As New LearningDurationProxy(UseMaster, False)
                    Dim limsr As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await proxy.LearningDurationLookupAsync("")
                    If Not limsr.Success Then
                        DisplayErrorMessage("Error Loading LearningDuration Lookup", limsr.ErrorContext.ToString, True)
                    Else
                        LearningDurationLK = New List(Of LKLearningDurationViewModel)
                        For Each m As LKLearningDurationModel In limsr.ModelList
                            LearningDurationLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = m})
                        Next
                        RaisePropertyChanged(NameOf(LearningDurationLK))
                    End If
                End If
            Case VMAuditionListLookupEnum.EthnicGroup
                If EthnicGroupLK Is Nothing Then
                    Dim proxy As New EthnicGroupProxy(UseMaster, False)
                    Dim limsr As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await proxy.EthnicGroupLookupAsync("")
                    If Not limsr.Success Then
                        DisplayErrorMessage("Error Loading EthnicGroup Lookup", limsr.ErrorContext.ToString, True)
                    Else
                        EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
                        For Each m As LKEthnicGroupModel In limsr.ModelList
                            EthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = m})
                        Next
                        RaisePropertyChanged(NameOf(EthnicGroupLK))
                    End If
                End If
            ' Pupil is declared first in the enum but handled last here; it follows the same
            ' load-once and retry-on-failure behaviour as the other lookups.
            Case VMAuditionListLookupEnum.Pupil
                If PupilLK Is Nothing Then
                    Dim proxy As New PupilProxy(UseMaster, False)
                    Dim limsr As ServerLKModelListReplyContext(Of LKPupilModel) = Await proxy.PupilLookupAsync("")
                    If Not limsr.Success Then
                        DisplayErrorMessage("Error Loading Pupil Lookup", limsr.ErrorContext.ToString, True)
                    Else
                        PupilLK = New List(Of LKPupilViewModel)
                        For Each m As LKPupilModel In limsr.ModelList
                            PupilLK.Add(New LKPupilViewModel With {.LKPupilModel = m})
                        Next
                        RaisePropertyChanged(NameOf(PupilLK))
                    End If
                End If
        End Select
    End Function

#End Region

End Class
