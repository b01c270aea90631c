' Loads a study's members along with their leave-reason and discount-code lookups, and keeps item
' costs in step between the study's items and its members' items. One method pushes each study
' item's cost down to the items of members with status "E", loading the members first if they are
' not yet loaded. The other pulls the first matching member item's cost up into each study item.
' Both match items by StudyItem equality.
Imports System.Linq.Expressions

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Enumerations"

    ''' <summary>
    ''' Enumerates the pages of the Study view.
    ''' </summary>
    Private Enum TabIndexEnum
        tabDetail
        tabMembers
        tabInstructions
        tabStatistics
    End Enum

    ''' <summary>
    ''' Enumerates the possible Study view's standing data lookups.
    ''' </summary>
    Public Enum VMStudyListLookupEnum
        DiscountCode
        LeaveReason
        EthnicGroup
    End Enum

#End Region

#Region "04. Lookups"

    Private Async Function LoadStudyMembersAsync() As Task(Of ServerReplyContext)

        ' Both lookups are awaited one after the other, and both finish before the member
        ' collection is filled.
        Await LoadListLookupsAsync(VMStudyListLookupEnum.LeaveReason)
        Await LoadListLookupsAsync(VMStudyListLookupEnum.DiscountCode)

        ' Only the member load's reply is returned, and the lookup loads report nothing to the
        ' caller.
        Dim response As ServerReplyContext = Await StudyMemberViewModelCollection.LoadStudyMembersByStudyAsync(Study)

        Return response

    End Function

#End Region

#Region "Interface: IPupilActivityParentViewModel"

    Public Async Function UpdateDelegatesWithNewItemCostAsync() As Task

        ' The flag stops a second load. It is set without inspecting the member load's reply.
        If Not PupilActivityLoaded Then

            Await LoadListLookupsAsync(VMStudyListLookupEnum.LeaveReason)
            Await LoadListLookupsAsync(VMStudyListLookupEnum.DiscountCode)
            Await StudyMemberViewModelCollection.LoadStudyMembersByStudyAsync(Study)

            PupilActivityLoaded = True

        End If

        ' Only members whose Status is "E" are repriced. The predicate's parameter type requires
        ' each VmList entry to be an IPupilActivityViewModel.
        For Each cPupilActivityViewModel As StudyMemberViewModel In StudyMemberViewModelCollection.VmList.Where(Function(x As IPupilActivityViewModel) x.Status = "E")

            Await cPupilActivityViewModel.GetStudyMemberItemViewModelsAsync(True)

            For Each cStudyMemberItemViewModel As StudyMemberItemViewModel In cPupilActivityViewModel.StudyMemberItemViewModelCollection.VmList

                Dim cStudyItemViewModel As StudyItemViewModel = StudyItemViewModelCollection.VmList.Where(Function(x As StudyItemViewModel) x.StudyItem = cStudyMemberItemViewModel.StudyItem).FirstOrDefault

                ' A member item at cost 10 whose study item costs 12 becomes 12. A member item
                ' with no matching study item keeps its cost.
                If cStudyItemViewModel IsNot Nothing Then If cStudyMemberItemViewModel.Cost <> cStudyItemViewModel.Cost Then cStudyMemberItemViewModel.Cost = cStudyItemViewModel.Cost

            Next

        Next

    End Function

    ''' <summary>
    ''' The reverse of UpdateDelegatesWithNewItemCostAsync: each study item takes its Cost from the
    ''' first study member item of the same StudyItem. A study item no member holds keeps its cost.
    ''' </summary>
    Public Async Function RefreshItemCostsFromStudyMembersAsync() As Task(Of ServerReplyContext)
        For Each cStudyMemberViewModel As StudyMemberViewModel In StudyMemberViewModelCollection.VmList
            Dim Reply = Await cStudyMemberViewModel.GetStudyMemberItemViewModelsAsync()
            ' The first failing reply ends the method before any study item cost is changed.
            If Not Reply.Success Then Return Reply
        Next
        For Each cStudyItemViewModel As StudyItemViewModel In StudyItemViewModelCollection.VmList
            ' Members are searched in list order. If two members hold the same item at 5 and 7,
            ' the study item takes 5.
            Dim cStudyMemberItemViewModel As StudyMemberItemViewModel = StudyMemberViewModelCollection.VmList.Cast(Of StudyMemberViewModel).SelectMany(Function(x) x.StudyMemberItemViewModelCollection.VmList).Where(Function(x As StudyMemberItemViewModel) x.StudyItem = cStudyItemViewModel.StudyItem).FirstOrDefault
            If cStudyMemberItemViewModel IsNot Nothing AndAlso cStudyItemViewModel.Cost <> cStudyMemberItemViewModel.Cost Then cStudyItemViewModel.Cost = cStudyMemberItemViewModel.Cost
        Next
        Return New ServerReplyContext
    End Function

#End Region

End Class
