' Fills the collection's five lookup lists (exam boards, exam board grades, genres, learning
' durations and subjects) from their server proxies, awaiting one call after another. After each
' assignment it raises change notifications so that bound views re-read the available options and
' the display names that depend on them. LookupsLoaded gates the work, so it runs only until that
' flag is set. A dependency view model skips the fetching but is still marked as loaded. A failed
' reply yields an empty list, and exceptions from the proxies reach the caller unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.ViewModels.ViewModelEnums

Partial Public Class AuditionApplicantItemViewModelCollection

#Region " LOOKUPS "

    ''' <summary>
    ''' Only returns True or throws, so a caller learns of failure from an exception, never from a
    ''' False result.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Try

            ' Once LookupsLoaded is set, later calls return True at once without contacting the
            ' server.
            If (Not Me.LookupsLoaded) Then
                If (Not Me.IsDependancyViewModel) Then
                    ' Each proxy receives UseMaster. The five requests are awaited in series
                    ' rather than in parallel, so the total delay is the sum of five round trips.
                    Dim mdlExamBoardsLKListByTypeListContext As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy(Me.UseMaster).ExamBoardLookupAsync()
                    Dim lstExamBoardLKViewModel As New List(Of LKExamBoardViewModel)
                    ' ModelList is read only on a successful reply. On failure the property gets a
                    ' fresh empty list, so bindings show no options rather than stale or null
                    ' data.
                    If (mdlExamBoardsLKListByTypeListContext.Success) Then
                        For Each mdlLKExamBoardModel In mdlExamBoardsLKListByTypeListContext.ModelList
                            ' Each server model is wrapped in its own lookup view model, and the
                            ' list keeps the order of ModelList.
                            lstExamBoardLKViewModel.Add(New LKExamBoardViewModel With {.LKExamBoardModel = mdlLKExamBoardModel})
                        Next
                        Me.ExamBoardLK = lstExamBoardLKViewModel
                    Else
                        Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
                    End If
                    ' Notifications are raised by name after the assignment. The strings must
                    ' match the property names exactly, or the view will not refresh them.
                    Me.RaisePropertyChanged("AvailableExamBoardLK")

                    Me.RaisePropertyChanged("ExamBoard_DisplayName")

                    Dim mdlExamBoardGradesLKListByTypeListContext As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(Me.UseMaster).ExamBoardGradeLookupAsync()
                    Dim lstExamBoardGradeLKViewModel As New List(Of LKExamBoardGradeViewModel)
                    If (mdlExamBoardGradesLKListByTypeListContext.Success) Then
                        For Each mdlLKExamBoardGradeModel In mdlExamBoardGradesLKListByTypeListContext.ModelList
                            lstExamBoardGradeLKViewModel.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = mdlLKExamBoardGradeModel})
                        Next
                        Me.ExamBoardGradeLK = lstExamBoardGradeLKViewModel
                    Else
                        Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableExamBoardGradeLK")

                    ' The grade list drives two display names, the grade itself and the current
                    ' estimate, so both are refreshed.
                    Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")
                    Me.RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")

                    Dim mdlGenresLKListByTypeListContext As ServerLKModelListReplyContext(Of LKGenreModel) = Await New GenreProxy(Me.UseMaster).GenreLookupAsync()
                    Dim lstGenreLKViewModel As New List(Of LKGenreViewModel)
                    If (mdlGenresLKListByTypeListContext.Success) Then
                        For Each mdlLKGenreModel In mdlGenresLKListByTypeListContext.ModelList
                            lstGenreLKViewModel.Add(New LKGenreViewModel With {.LKGenreModel = mdlLKGenreModel})
                        Next
                        Me.GenreLK = lstGenreLKViewModel
                    Else
                        Me.GenreLK = New List(Of LKGenreViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableGenreLK")

                    Me.RaisePropertyChanged("Genre_DisplayName")

                    Dim mdlLearningDurationsLKListByTypeListContext As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await New LearningDurationProxy(Me.UseMaster).LearningDurationLookupAsync()
                    Dim lstLearningDurationLKViewModel As New List(Of LKLearningDurationViewModel)
                    If (mdlLearningDurationsLKListByTypeListContext.Success) Then
                        For Each mdlLKLearningDurationModel In mdlLearningDurationsLKListByTypeListContext.ModelList
                            lstLearningDurationLKViewModel.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = mdlLKLearningDurationModel})
                        Next
                        Me.LearningDurationLK = lstLearningDurationLKViewModel
                    Else
                        Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableLearningDurationLK")

                    Me.RaisePropertyChanged("LearningDuration_DisplayName")

                    Dim mdlSubjectsLKListByTypeListContext As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(Me.UseMaster).SubjectLookupAsync()
                    Dim lstSubjectLKViewModel As New List(Of LKSubjectViewModel)
                    If (mdlSubjectsLKListByTypeListContext.Success) Then
                        For Each mdlLKSubjectModel In mdlSubjectsLKListByTypeListContext.ModelList
                            lstSubjectLKViewModel.Add(New LKSubjectViewModel With {.LKSubjectModel = mdlLKSubjectModel})
                        Next
                        Me.SubjectLK = lstSubjectLKViewModel
                    Else
                        Me.SubjectLK = New List(Of LKSubjectViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableSubjectLK")

                    Me.RaisePropertyChanged("Subject_DisplayName")
                End If
                ' Set even for a dependency view model, where nothing was fetched, because it
                ' marks the call as done rather than the data as present.
                Me.LookupsLoaded = True
            End If

            Return True

        Catch ex As Exception

            ' A bare Throw rethrows with the original stack trace, so this handler adds nothing to
            ' the error.
            Throw

        End Try

    End Function

#End Region

End Class
