' Loads audition applicants from the server into this collection, filtered by audition, pupil or
' debtor. Each loader first stores the caller's lookup lists and finance manager on the
' collection. It then awaits one AuditionApplicantProxy lookup with a filter clause and, on
' success, builds a fresh vmList with one AuditionApplicantViewModel per returned
' LKAuditionApplicantModel. Finally it raises a change for vmFilteredList, calls SetSelected(-1,
' True) and hands the server reply back so callers can check Success.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Partial Public Class AuditionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region "Add/Remove"

  Public Async Function LoadAuditionApplicantsByAuditionAsync(ByVal Audition As Guid,
                                                              LearningDurationLK As List(Of LKLearningDurationViewModel),
                                                              GenreLK As List(Of LKGenreViewModel),
                                                              SubjectLK As List(Of LKSubjectViewModel),
                                                              ExamBoardLK As List(Of LKExamBoardViewModel),
                                                              FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

    ' The lookup lists and finance manager are stored before the await, so the collection already
    ' holds them when the view models below are created.
    Me.FinanceManager = FinanceManager
    Me.LearningDurationLK = LearningDurationLK
    Me.GenreLK = GenreLK
    Me.SubjectLK = SubjectLK
    Me.ExamBoardLK = ExamBoardLK

    Dim ApplicantProxy As New AuditionApplicantProxy
    ' The filter is a where-clause fragment with the GUID quoted in its default hyphenated form,
    ' for example tblAuditionApplicant.Audition ='xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
    Dim ApplicantsReply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) _
      = Await ApplicantProxy.AuditionApplicantLookupAsync("tblAuditionApplicant.Audition ='" & Audition.ToString & "'",
                                                          False)

    ' Unlike the pupil and debtor loaders, this one replaces the list before checking Success, so
    ' a failed lookup leaves the collection empty instead of keeping earlier items.
    vmList = New ObservableCollection(Of IPupilActivityViewModel)

    If ApplicantsReply.Success Then
      For Each LKAuditionApplicantModel As LKAuditionApplicantModel In ApplicantsReply.ModelList
        ' Each view model receives this collection and True in its constructor, and its
        ' LKViewModel wraps the returned model. The loop itself writes nothing else to vmList.
        Dim AuditionApplicantViewModel As New AuditionApplicantViewModel(Me, True)
        Dim LKAuditionApplicantViewModel As New LKAuditionApplicantViewModel
        LKAuditionApplicantViewModel.LKAuditionApplicantModel = LKAuditionApplicantModel
        AuditionApplicantViewModel.LKViewModel = LKAuditionApplicantViewModel
      Next
    End If

    ' This change is raised whether or not the lookup succeeded, so bound views re-read after
    ' every load.
    RaisePropertyChanged("vmFilteredList")
    SetSelected(-1, True)

    FinanceManager = New FinanceManager(ParentRecordCardViewModel, ParentContainerViewModel)

    ' The reply is returned unchanged, and this method does not throw on an unsuccessful reply, so
    ' callers must inspect it.
    Return ApplicantsReply

  End Function

  Public Async Function LoadApplicantsByPupilAsync(ByVal PupilID As Guid,
                                                   LearningDurationLK As List(Of LKLearningDurationViewModel),
                                                   GenreLK As List(Of LKGenreViewModel),
                                                   SubjectLK As List(Of LKSubjectViewModel),
                                                   ExamBoardLK As List(Of LKExamBoardViewModel),
                                                   FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

    Me.FinanceManager = FinanceManager
    Me.LearningDurationLK = LearningDurationLK
    Me.GenreLK = GenreLK
    Me.SubjectLK = SubjectLK
    Me.ExamBoardLK = ExamBoardLK

    Dim ApplicantProxy As New AuditionApplicantProxy
    ' Here the filter column PupilID is unqualified, whereas the audition and debtor filters name
    ' tblAuditionApplicant explicitly.
    Dim ApplicantsReply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) _
      = Await ApplicantProxy.AuditionApplicantLookupAsync("PupilID ='" & PupilID.ToString & "'",
                                                          False)

    ' vmList is rebuilt only on success. After a failed lookup the applicants from the previous
    ' load stay in place, while the notification and selection reset below still run.
    If ApplicantsReply.Success Then
      vmList = New ObservableCollection(Of IPupilActivityViewModel)
      For Each LKAuditionApplicantModel As LKAuditionApplicantModel In ApplicantsReply.ModelList
        Dim AuditionApplicantViewModel As New AuditionApplicantViewModel(Me, True)
        Dim LKAuditionApplicantViewModel As New LKAuditionApplicantViewModel
        LKAuditionApplicantViewModel.LKAuditionApplicantModel = LKAuditionApplicantModel
        AuditionApplicantViewModel.LKViewModel = LKAuditionApplicantViewModel
      Next
    End If


    RaisePropertyChanged("vmFilteredList")
    SetSelected(-1, True)

    Return ApplicantsReply

  End Function

  Public Async Function LoadApplicantsByDebtorAsync(ByVal Debtor As Guid,
                                                    LearningDurationLK As List(Of LKLearningDurationViewModel),
                                                    GenreLK As List(Of LKGenreViewModel),
                                                    SubjectLK As List(Of LKSubjectViewModel),
                                                    ExamBoardLK As List(Of LKExamBoardViewModel),
                                                    FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

    Me.FinanceManager = FinanceManager
    Me.LearningDurationLK = LearningDurationLK
    Me.GenreLK = GenreLK
    Me.SubjectLK = SubjectLK
    Me.ExamBoardLK = ExamBoardLK

    Dim ApplicantProxy As New AuditionApplicantProxy
    ' This follows the same steps as the pupil loader but filters on tblAuditionApplicant.Debtor,
    ' and a failed reply likewise keeps the previous list.
    Dim ApplicantsReply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) _
      = Await ApplicantProxy.AuditionApplicantLookupAsync("tblAuditionApplicant.Debtor ='" & Debtor.ToString & "'",
                                                          False)

    If ApplicantsReply.Success Then
      vmList = New ObservableCollection(Of IPupilActivityViewModel)
      For Each LKAuditionApplicantModel As LKAuditionApplicantModel In ApplicantsReply.ModelList
        Dim AuditionApplicantViewModel As New AuditionApplicantViewModel(Me, True)
        Dim LKAuditionApplicantViewModel As New LKAuditionApplicantViewModel
        LKAuditionApplicantViewModel.LKAuditionApplicantModel = LKAuditionApplicantModel
        AuditionApplicantViewModel.LKViewModel = LKAuditionApplicantViewModel
      Next
    End If

    RaisePropertyChanged("vmFilteredList")
    SetSelected(-1, True)

    Return ApplicantsReply

  End Function

#End Region

End Class
