Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantItemViewModelCollection

#Region "Data methods"

'Lookup
    Public Async Function GetLookupByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Get Data Items
        If ClearList = True Then Me.VmList.Clear()
        ' The proxy is disposed only when this block ends, after every item has been initialised.
        Using dp As AuditionApplicantItemProxy = New AuditionApplicantItemProxy(Me.UseMaster, False)

            'Create joins
            Dim rp_lk As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKAuditionApplicantItemModel) = Await dp.AuditionApplicantItemLookupByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate)
            ' With ClearList True the list is already emptied before this check, so a failed
            ' lookup returns its error with an empty list instead of the previous items.
            If Not rp_lk.Success Then Return rp_lk.ToServerReplyContext

            ' Existing items are only checked when ClearList is False; after a clear, an Id
            ' repeated within the reply itself is not skipped. An empty ModelList adds nothing and
            ' still returns a new success reply.
            For Each xLj As Tortenix.Xperios.Models.LKAuditionApplicantItemModel In rp_lk.ModelList

                'Check for existing view model in the collection.
                If ClearList =  False AndAlso Me.VmList.Any(Function(x) x.Id = xLj.Id) Then Continue For

                'Not present, Create a new parent view model and add it
                Dim xAuditionApplicantItem As ListItemBaseViewModel = New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = xLj}, False)
                ' Each item is awaited in turn, so items load one at a time in reply order.
                Await xAuditionApplicantItem.InitialiseDataloadAsync()

            Next

        End Using

        'Serve items
        Return New ServerReplyContext

    End Function

    'Lookup
    Public Async Function GetLookupByGenreAsync(Genre As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Get Data Items
        If ClearList = True Then Me.VmList.Clear()
        ' Same flow as the grade estimate lookup, filtered by genre.
        Using dp As AuditionApplicantItemProxy = New AuditionApplicantItemProxy(Me.UseMaster, False)

            'Create joins
            Dim rp_lk As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKAuditionApplicantItemModel) = Await dp.AuditionApplicantItemLookupByGenreAsync(Genre)
            ' A failure reply is passed back as it is; with ClearList True the list is already
            ' empty here.
            If Not rp_lk.Success Then Return rp_lk.ToServerReplyContext

            ' When appending, the Id check scans the whole list for every entry, so the cost grows
            ' with list size times reply size.
            For Each xLj As Tortenix.Xperios.Models.LKAuditionApplicantItemModel In rp_lk.ModelList

                'Check for existing view model in the collection.
                If ClearList =  False AndAlso Me.VmList.Any(Function(x) x.Id = xLj.Id) Then Continue For

                'Not present, Create a new parent view model and add it
                Dim xAuditionApplicantItem As ListItemBaseViewModel = New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = xLj}, False)
                Await xAuditionApplicantItem.InitialiseDataloadAsync()

            Next

        End Using

        'Serve items
        Return New ServerReplyContext

    End Function

    'Lookup
    Public Async Function GetLookupByLearningDurationAsync(LearningDuration As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Get Data Items
        If ClearList = True Then Me.VmList.Clear()
        ' Same flow as the grade estimate lookup, filtered by learning duration.
        Using dp As AuditionApplicantItemProxy = New AuditionApplicantItemProxy(Me.UseMaster, False)

            'Create joins
            Dim rp_lk As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKAuditionApplicantItemModel) = Await dp.AuditionApplicantItemLookupByLearningDurationAsync(LearningDuration)
            If Not rp_lk.Success Then Return rp_lk.ToServerReplyContext

            For Each xLj As Tortenix.Xperios.Models.LKAuditionApplicantItemModel In rp_lk.ModelList

                'Check for existing view model in the collection.
                If ClearList =  False AndAlso Me.VmList.Any(Function(x) x.Id = xLj.Id) Then Continue For

                'Not present, Create a new parent view model and add it
                Dim xAuditionApplicantItem As ListItemBaseViewModel = New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = xLj}, False)
                Await xAuditionApplicantItem.InitialiseDataloadAsync()

            Next

        End Using

        'Serve items
        Return New ServerReplyContext

    End Function

    'Lookup
    Public Async Function GetLookupBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Get Data Items
        If ClearList = True Then Me.VmList.Clear()
        ' Same flow as the grade estimate lookup, filtered by subject.
        Using dp As AuditionApplicantItemProxy = New AuditionApplicantItemProxy(Me.UseMaster, False)

            'Create joins
            Dim rp_lk As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKAuditionApplicantItemModel) = Await dp.AuditionApplicantItemLookupBySubjectAsync(Subject)
            If Not rp_lk.Success Then Return rp_lk.ToServerReplyContext

            For Each xLj As Tortenix.Xperios.Models.LKAuditionApplicantItemModel In rp_lk.ModelList

                'Check for existing view model in the collection.
                If ClearList =  False AndAlso Me.VmList.Any(Function(x) x.Id = xLj.Id) Then Continue For

                'Not present, Create a new parent view model and add it
                Dim xAuditionApplicantItem As ListItemBaseViewModel = New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = xLj}, False)
                Await xAuditionApplicantItem.InitialiseDataloadAsync()

            Next

        End Using

        'Serve items
        Return New ServerReplyContext

    End Function


#End Region

End Class
