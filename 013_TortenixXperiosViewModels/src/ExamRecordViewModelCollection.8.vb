' Loads the lookup lists for activity, exam board, exam board grade, subject and teacher that the
' exam record columns use. Each list is fetched from its own proxy, one await after another, and
' each returned model is wrapped in a lookup view model. The list is then stored on the
' collection, followed by two property-change notifications for the bound choices and display
' name. The LookupsLoaded flag makes later calls return at once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Repeat calls skip every proxy request once the flag is set.
        If (Me.LookupsLoaded = True) Then Return True
        ' A dependency collection is marked loaded without fetching anything, so its lookup lists
        ' keep whatever values they already had.
        If (Me.IsDependancyViewModel = True) Then
            Me.LookupsLoaded = True
            Return True
        End If

        '  Need to load lookups for columns.
        Dim rm_activity_lk = Await (New ActivityProxy(Me.UseMaster, False)).ActivityLookupAsync("")
        Dim activity_list As New List(Of LKActivityViewModel)()
        ' On failure the property still gets a new empty list, so bindings and display-name
        ' lookups see no entries.
        If (rm_activity_lk.Success = True) Then

            For Each lk In rm_activity_lk.ModelList
                Dim lk_vm As New LKActivityViewModel() With {.LKActivityModel = lk}
                activity_list.Add(lk_vm)
            Next

            Me.ActivityLK = activity_list
        Else
            Me.ActivityLK = New List(Of LKActivityViewModel)()
        End If

        ' Raised only after ActivityLK is assigned, so bound views re-read the filled list and
        ' resolve names against it.
        RaisePropertyChanged("AvailableActivityLK")
        RaisePropertyChanged("Activity_DisplayName")

        Dim rm_examboard_lk = Await (New ExamBoardProxy(Me.UseMaster, False)).ExamBoardLookupAsync("")
        Dim examboard_list As New List(Of LKExamBoardViewModel)()
        If (rm_examboard_lk.Success = True) Then

            For Each lk In rm_examboard_lk.ModelList
                Dim lk_vm As New LKExamBoardViewModel() With {.LKExamBoardModel = lk}
                examboard_list.Add(lk_vm)
            Next

            Me.ExamBoardLK = examboard_list
        Else
            Me.ExamBoardLK = New List(Of LKExamBoardViewModel)()
        End If

        RaisePropertyChanged("AvailableExamBoardLK")
        RaisePropertyChanged("ExamBoard_DisplayName")

        Dim rm_examboardgrade_lk = Await (New ExamBoardGradeProxy(Me.UseMaster, False)).ExamBoardGradeLookupAsync("")
        Dim examboardgrade_list As New List(Of LKExamBoardGradeViewModel)()
        If (rm_examboardgrade_lk.Success = True) Then

            For Each lk In rm_examboardgrade_lk.ModelList
                Dim lk_vm As New LKExamBoardGradeViewModel() With {.LKExamBoardGradeModel = lk}
                examboardgrade_list.Add(lk_vm)
            Next

            Me.ExamBoardGradeLK = examboardgrade_list
        Else
            Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)()
        End If

        RaisePropertyChanged("AvailableExamBoardGradeLK")
        RaisePropertyChanged("ExamBoardGrade_DisplayName")

        Dim rm_subject_lk = Await (New SubjectProxy(Me.UseMaster, False)).SubjectLookupAsync("")
        Dim subject_list As New List(Of LKSubjectViewModel)()
        If (rm_subject_lk.Success = True) Then

            For Each lk In rm_subject_lk.ModelList
                Dim lk_vm As New LKSubjectViewModel() With {.LKSubjectModel = lk}
                subject_list.Add(lk_vm)
            Next

            Me.SubjectLK = subject_list
        Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)()
        End If

        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")

        Dim rm_teacher_lk = Await (New TeacherProxy(Me.UseMaster, False)).TeacherLookupAsync("")
        Dim teacher_list As New List(Of LKTeacherViewModel)()
        If (rm_teacher_lk.Success = True) Then

            For Each lk In rm_teacher_lk.ModelList
                Dim lk_vm As New LKTeacherViewModel() With {.LKTeacherModel = lk}
                teacher_list.Add(lk_vm)
            Next

            Me.TeacherLK = teacher_list
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)()
        End If

        RaisePropertyChanged("AvailableTeacherLK")
        RaisePropertyChanged("TeacherID_DisplayName")


        ' Set only after all five fetches finish; if any awaited call throws, the flag stays False
        ' and the next call retries every lookup.
        Me.LookupsLoaded = True

        ' True is returned even when some fetches failed; those failures show only as empty lists.
        Return True

    End Function

End Class
