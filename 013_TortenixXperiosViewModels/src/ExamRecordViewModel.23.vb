' Fetches five lookup lists (activities, exam boards, exam board grades, subjects and teachers)
' from their proxies, one after another, and wraps each returned model in its lookup view-model.
' Each proxy is queried with an empty search string. After each list is stored, change
' notifications are raised for the bound list and its display name. A flag means later calls skip
' the fetches and only run the completion hook.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModel

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' On a repeat call no fetch happens, but LoadLookupsCompletedAsync still runs, so that
        ' hook runs on every call.
        If LookupsLoaded Then
            Await LoadLookupsCompletedAsync()

            Return True
        End If

        ' Set before any fetch starts, so a call made while this one is still awaiting takes the
        ' early-return path.
        LookupsLoaded = True

        ' Because of ConfigureAwait(False), the code after this await, including the
        ' RaisePropertyChanged calls, may continue off the caller's context.
        Dim msg As ServerLKModelListReplyContext(Of LKActivityModel) = Await New ActivityProxy(UseMaster, False).ActivityLookupAsync("").ConfigureAwait(False)

        Dim availableList As New List(Of LKActivityViewModel)
        ' On failure the lookup is set to an empty list rather than Nothing, so bound controls get
        ' a list on either branch.
        If msg.Success Then
            For Each item In msg.ModelList
                availableList.Add(New LKActivityViewModel() With {.LKActivityModel = item})
            Next
            ActivityLK = availableList
        Else
            ActivityLK = New List(Of LKActivityViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableActivityLK))
        ' This notification uses a string name, so the compiler will not flag it if the property
        ' is renamed.
        RaisePropertyChanged("Activity_DisplayName")

        ' Exam boards follow the same fetch, wrap and notify pattern as activities.
        Dim msgnnkk_35 As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy(UseMaster, False).ExamBoardLookupAsync("").ConfigureAwait(False)

        Dim availableListnnkk_35 As New List(Of LKExamBoardViewModel)
        If msgnnkk_35.Success Then
            For Each item In msgnnkk_35.ModelList
                availableListnnkk_35.Add(New LKExamBoardViewModel() With {.LKExamBoardModel = item})
            Next
            ExamBoardLK = availableListnnkk_35
        Else
            ExamBoardLK = New List(Of LKExamBoardViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableExamBoardLK))
        RaisePropertyChanged("ExamBoard_DisplayName")

        Dim msgnnkk_60 As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)

        Dim availableListnnkk_60 As New List(Of LKExamBoardGradeViewModel)
        If msgnnkk_60.Success Then
            For Each item In msgnnkk_60.ModelList
                availableListnnkk_60.Add(New LKExamBoardGradeViewModel() With {.LKExamBoardGradeModel = item})
            Next
            ExamBoardGradeLK = availableListnnkk_60
        Else
            ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableExamBoardGradeLK))
        RaisePropertyChanged("ExamBoardGrade_DisplayName")

        Dim msgnnkk_85 As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)

        Dim availableListnnkk_85 As New List(Of LKSubjectViewModel)
        If msgnnkk_85.Success Then
            For Each item In msgnnkk_85.ModelList
                availableListnnkk_85.Add(New LKSubjectViewModel() With {.LKSubjectModel = item})
            Next
            SubjectLK = availableListnnkk_85
        Else
            SubjectLK = New List(Of LKSubjectViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableSubjectLK))
        RaisePropertyChanged("Subject_DisplayName")

        Dim msgnnkk_110 As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy(UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)

        Dim availableListnnkk_110 As New List(Of LKTeacherViewModel)
        If msgnnkk_110.Success Then
            For Each item In msgnnkk_110.ModelList
                availableListnnkk_110.Add(New LKTeacherViewModel() With {.LKTeacherModel = item})
            Next
            TeacherLK = availableListnnkk_110
        Else
            TeacherLK = New List(Of LKTeacherViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableTeacherLK))
        ' The teacher display-name notification is keyed on TeacherID_DisplayName, unlike the
        ' other four names.
        RaisePropertyChanged("TeacherID_DisplayName")

        ' Runs only after all five lists are assigned.
        Await LoadLookupsCompletedAsync()
        ' Returns True even when lookups failed; a failed lookup just leaves an empty list.
        Return True
    End Function

End Class
