' Loads one audition applicant by ID into this collection, then fills the lookup lists used with
' that applicant. The applicant record is fetched first and wrapped in a lookup view model.
' GetItem(0) is then awaited on it, followed by the leave reason, learning duration, genre, exam
' board and subject lookups, and finally the audition the applicant belongs to. The first failed
' reply shows an error and is returned, leaving any later lookup lists unset.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection
#Region "Data Load Functions"

    Public Async Function LoadApplicantsByIDAsync(ByVal AuditionApplicant As System.Guid, ByVal FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        ' Stored before any load, so it is set even when the applicant lookup or a later step
        ' fails.
        Me.FinanceManager = FinanceManager

        Dim Ds As New AuditionApplicantProxy
        Dim Sr = Await Ds.AuditionApplicantLookupItemAsync(AuditionApplicant, False)

        ' The list is replaced before the success check, so a failed applicant lookup leaves an
        ' empty list rather than the previous entries.
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If Sr.Success Then

            Dim Model = Sr.Model
            Dim Vml As AuditionApplicantViewModel

            Dim Vm = New AuditionApplicantViewModel(Me, True)
            Dim LKVM = New LKAuditionApplicantViewModel
            LKVM.LKAuditionApplicantModel = Model
            Vm.LKViewModel = LKVM
            Vml = Vm
            ' GetItem(0) runs only after the lookup model is attached to the view model, and its
            ' reply decides whether any of the lookups below are loaded.
            Dim Sr0 = Await Vml.GetItem(0)

            If Not Sr0.Success Then
                DisplayErrorMessage("Error Loading Applicant", Sr0.ErrorContext.ToString)

                Return Sr0
            End If

            'Load Leave Reason
            Dim AuditionApplicantLeaveReasonProxy = New LeaveReasonProxy
            Dim Sr2 = Await AuditionApplicantLeaveReasonProxy.LeaveReasonLookupAsync("", False)
            If Not Sr2.Success Then
                DisplayErrorMessage("Error Loading LeaveReason Lookup", Sr2.ErrorContext.ToString)

                ' The lookup replies are a different type from the method's result, so each
                ' failure is converted with ToServerReplyContext before being returned.
                Return Sr2.ToServerReplyContext
            End If

            ' Each lookup list is rebuilt from scratch with one wrapper per returned model, so an
            ' empty ModelList gives an empty list rather than Nothing.
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            For Each V In Sr2.ModelList
                Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = V})
            Next

            'Load LearningDuration
            Dim LearningDurationProxy = New LearningDurationProxy
            Dim Sr3 = Await LearningDurationProxy.LearningDurationLookupAsync("", False)
            If Not Sr3.Success Then
                DisplayErrorMessage("Error Loading Learning Duration Lookup", Sr3.ErrorContext.ToString)

                Return Sr3.ToServerReplyContext
            End If

            Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
            For Each V In Sr3.ModelList
                Me.LearningDurationLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = V})
            Next

            'Load Genre
            Dim GenreProxy = New GenreProxy
            Dim Sr4 = Await GenreProxy.GenreLookupAsync("", False)
            If Not Sr4.Success Then
                DisplayErrorMessage("Error Loading Genre Lookup", Sr4.ErrorContext.ToString)

                Return Sr4.ToServerReplyContext
            End If

            Me.GenreLK = New List(Of LKGenreViewModel)
            For Each V In Sr4.ModelList
                Me.GenreLK.Add(New LKGenreViewModel With {.LKGenreModel = V})
            Next

            'Load ExamBoard
            Dim ExamBoardProxy = New ExamBoardProxy
            Dim Sr5 = Await ExamBoardProxy.ExamBoardLookupAsync("", False)
            If Not Sr5.Success Then
                DisplayErrorMessage("Error Loading Exam Board Lookup", Sr5.ErrorContext.ToString)

                Return Sr5.ToServerReplyContext
            End If

            Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            For Each V In Sr5.ModelList
                Me.ExamBoardLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = V})
            Next

            'Load Subject
            Dim SubjectProxy = New SubjectProxy
            Dim Sr6 = Await SubjectProxy.SubjectLookupAsync("", False)
            If Not Sr6.Success Then
                DisplayErrorMessage("Error Loading Subject Lookup", Sr6.ErrorContext.ToString)

                Return Sr6.ToServerReplyContext
            End If

            Me.SubjectLK = New List(Of LKSubjectViewModel)
            For Each V In Sr6.ModelList
                Me.SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = V})
            Next

            Dim AuditionProxy = New AuditionProxy
            ' Only the audition referenced by the applicant's Model.Audition is fetched, so
            ' AuditionLK always holds exactly one entry.
            Dim Sr7 = Await AuditionProxy.AuditionLookupItemAsync(Model.Audition, False)
            If Not Sr7.Success Then
                DisplayErrorMessage("Error Loading Audition Lookup", Sr7.ErrorContext.ToString)

                Return Sr7.ToServerReplyContext
            End If

            Me.AuditionLK = New List(Of LKAuditionViewModel)
            Me.AuditionLK.Add(New LKAuditionViewModel With {.LKAuditionModel = Sr7.Model})

            ' Raised only after every lookup has loaded, so anything bound to the filtered list is
            ' refreshed with all lookup lists in place.
            RaisePropertyChanged("vmFilteredList")
            SetSelected(-1, True)
        End If

        ' On success this is the original applicant reply, returned unchanged after all the loads;
        ' on an applicant lookup failure it is returned with nothing else loaded.
        Return Sr
    End Function
#End Region
End Class
