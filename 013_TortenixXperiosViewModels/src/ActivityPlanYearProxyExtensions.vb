Imports System.Runtime.CompilerServices

''' <summary>
''' Loads through the activity plan year proxy that need the view models of this part.
''' </summary>
Public Module ActivityPlanYearProxyExtensions

    ''' <summary>
    ''' The diary entries of each year the plan's year collection holds, into the plan list's diary
    ''' collection (each year's LoadDiaryAsync, which reads a year once). The first failed read
    ''' is returned and the later years are not read.
    ''' </summary>
    <Extension>
    Public Async Function LoadDiaryRelationalDetailsWithViewModelAsync(ActivityPlanYearProxy As ActivityPlanYearProxy, ActivityPlanViewModel As ActivityPlanViewModel) As Task(Of ServerReplyContext)
        For Each ActivityPlanYearViewModel In ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList.ToList
            Dim Reply = Await ActivityPlanYearViewModel.LoadDiaryAsync()
            If Not Reply.Success Then Return Reply
        Next
        Return New ServerReplyContext
    End Function

End Module
