Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' The hires' lookup rows read again: those awaiting their resources for one service type
    ''' category when a ResourceAssignmentFilter is given (HireLookupAwaitingProvidedAsync), else all.
    ''' With ForceLoad the filtered list replaces the collection's hires; otherwise each hire the
    ''' collection holds takes its fresh row, so a saved hire and its siblings show what was stored.
    ''' </summary>
    Public Async Function LoadLookupHiresAsync(ForceLoad As Boolean, ResourceAssignmentFilter As ServiceTypeCategoryEnum?) As Task(Of ServerReplyContext)
        If ForceLoad AndAlso ResourceAssignmentFilter.HasValue Then Return Await HireLookupAwaitingProvidedAsync(ResourceAssignmentFilter.Value)

        Dim Reply As ServerReplyContext
        Dim Rows As List(Of LKHireModel)
        Using Proxy As New HireProxy
            If ResourceAssignmentFilter.HasValue Then
                Dim Awaiting = Await Proxy.HireLookupAwaitingProvidedAsync(ResourceAssignmentFilter.Value)
                Reply = Awaiting
                Rows = Awaiting.ModelList
            Else
                Dim All = Await Proxy.HireLookupAsync()
                Reply = All
                Rows = All.ModelList
            End If
        End Using
        If Not Reply.Success Then Return Reply

        For Each Hire In VmList.OfType(Of HireViewModel)().ToList()
            Dim Row = Rows.FirstOrDefault(Function(r) r.HireID = Hire.HireID)
            If Row IsNot Nothing Then Hire.LKViewModel = New LKHireViewModel With {.LKHireModel = Row}
        Next
        RefreshCollectionList()
        Return Reply
    End Function

End Class
