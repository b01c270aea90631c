' Exposes the five lookup lists, and an archive-filtered Available version of each, for the item
' views to bind to. A collection that loads its own lookups keeps them in private fields, which
' LoadLookups fills. A dependency collection instead reads each property by name from
' ParentViewModel through GetValue. Its parent must therefore expose properties with the same
' names and types.
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationAuditionItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationAuditionItemViewModel)

    ''' <summary>
    ''' The setter always writes m_GenreLK, but in dependency mode the getter ignores that field and
    ''' reads the parent's GenreLK.
    ''' </summary>
    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
            Else
                Return m_GenreLK
            End If
        End Get
        Set(value As List(Of LKGenreViewModel))
            m_GenreLK = value
        End Set
    End Property
    Private m_GenreLK As List(Of LKGenreViewModel)
    ''' <summary>
    ''' Each read builds a new list holding only entries whose Archive is False. For example, from
    ''' four genres with one archived, three come back, and changes to the returned list leave
    ''' GenreLK untouched.
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
            Else
                Return GenreLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same split as GenreLK: a local field when independent, the parent's SubjectLK when a
    ''' dependency.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    ''' <summary>
    ''' Same archive filter as AvailableGenreLK, applied to SubjectLK.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                Return SubjectLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as GenreLK, for exam boards.
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
            Else
                Return m_ExamBoardLK
            End If
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            m_ExamBoardLK = value
        End Set
    End Property
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    ''' <summary>
    ''' Filters ExamBoardLK the same way, returning a new list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
            Else
                Return ExamBoardLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern, for exam board grades.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    ''' <summary>
    ''' Archive filter over ExamBoardGradeLK.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                Return ExamBoardGradeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern, for learning durations.
    ''' </summary>
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK")
            Else
                Return m_LearningDurationLK
            End If
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            m_LearningDurationLK = value
        End Set
    End Property
    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
    ''' <summary>
    ''' Archive filter over LearningDurationLK, returning a fresh list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK")
            Else
                Return LearningDurationLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

End Class
