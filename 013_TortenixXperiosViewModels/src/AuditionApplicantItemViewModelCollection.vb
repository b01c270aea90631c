' Backs a list of audition applicant items by serving localised column header labels, lookup lists
' and asynchronous loading through AuditionApplicantItemProxy. Each label first asks
' UserGetLabelDsc for an override and otherwise falls back to a language string with an English
' default. When IsDependancyViewModel is True, the lookup lists come from ParentViewModel by name.
' Otherwise they come from local backing fields, which FilterLookup narrows for the Available
' variants. Loaded items are wrapped in AuditionApplicantItemViewModel instances that take this
' collection as their first argument, and IncrementUpdateStages reports pending edits to the root
' view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionApplicantItemViewModel)

#Region "Constructor And Dispose"
    ''' <summary>
    ''' Root, parent and the dependency flag are all assigned before InitialiseViewModel runs. With
    ''' the default IsDependancyViewModel of True, every lookup getter below reads from
    ''' ParentViewModel, so a parent must be supplied in that case.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub
#End Region

#Region "ViewModel Collections"
    ''' <summary>
    ''' Each _ColLabel property uses the same two-step lookup. A user-defined description wins when
    ''' UserGetLabelDsc returns True; otherwise the language string for the same key is used, with
    ''' the readable English text as its default.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ColLabel As String
        Get
            Dim authKey As String = ""
            ' UserGetLabelDsc fills authKey by reference, so the initial empty value is only
            ' returned if the call returns True without assigning it.
            If Not UserGetLabelDsc("AuditionApplicant", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property AuditionApplicantItem_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("AuditionApplicantItem", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("AuditionApplicantItem", "Audition Applicant Item")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property AuditionItem_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("AuditionItem", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property CurrentlyLearningAt_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("CurrentlyLearningAt", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("CurrentlyLearningAt", "Currently Learning At")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property CurrentTeacherName_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("CurrentTeacherName", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("CurrentTeacherName", "Current Teacher Name")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property ExamBoard_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("ExamBoard", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("ExamBoardGrade", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property ExamYear_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("ExamYear", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("ExamYear", "Exam Year")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property Genre_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("Genre", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property LearningDuration_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("LearningDuration", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
            End If
            Return authKey
        End Get
    End Property
    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim authKey As String = ""
            If Not UserGetLabelDsc("Subject", authKey) Then
                authKey = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return authKey
        End Get
    End Property
#End Region

#Region "Header update detection stage increment"
    ''' <summary>
    ''' The root's UpdateStages rises by exactly one per call, however many rows changed. For
    ''' example, with five rows of which two are modified, the count is 2 &gt; 0 and UpdateStages
    ''' goes from 4 to 5. Rows whose ItemModelBase is Nothing are skipped, and nothing happens
    ''' without a root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            ' Count over the whole filtered sequence is evaluated here, so every row is checked
            ' even after the first change is found.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count > 0 Then
                With RootViewModel
                    .UpdateStages += 1
                End With
            End If
        End If
    End Sub
#End Region

#Region "LK View Styles"
    ''' <summary>
    ''' Local backing store, read only when this collection is not a dependency of its parent.
    ''' </summary>
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    ''' <summary>
    ''' The setter always writes the local field, but in dependency mode the getter ignores it and
    ''' asks ParentViewModel for "ExamBoardLK", so a value set here stays invisible until
    ''' IsDependancyViewModel is False.
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
            End If
            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            m_ExamBoardLK = value
        End Set
    End Property
    ''' <summary>
    ''' In dependency mode the parent supplies an already prepared "AvailableExamBoardLK". Otherwise
    ''' the list from ExamBoardLK is passed to FilterLookup under the key "ExamBoard".
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
            End If
            Return FilterLookup("ExamBoard", ExamBoardLK)
        End Get
    End Property

    ''' <summary>
    ''' Same parent-or-local pattern as ExamBoardLK. The quoted names are passed verbatim to
    ''' GetValue, so renaming this property does not change what is requested from the parent.
    ''' </summary>
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            End If
            Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Parent's "AvailableExamBoardGradeLK" in dependency mode, otherwise FilterLookup with the key
    ''' "ExamBoardGrade" over ExamBoardGradeLK.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            End If
            Return FilterLookup("ExamBoardGrade", ExamBoardGradeLK)
        End Get
    End Property

    ''' <summary>
    ''' Genre lookups follow the ExamBoard pattern, with keys "GenreLK", "AvailableGenreLK" and the
    ''' filter key "Genre".
    ''' </summary>
    Private m_GenreLK As List(Of LKGenreViewModel)
    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
            End If
            Return m_GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            m_GenreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
            End If
            Return FilterLookup("Genre", GenreLK)
        End Get
    End Property

    ''' <summary>
    ''' Learning duration lookups follow the same pattern, with keys "LearningDurationLK",
    ''' "AvailableLearningDurationLK" and the filter key "LearningDuration".
    ''' </summary>
    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK")
            End If
            Return m_LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            m_LearningDurationLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK")
            End If
            Return FilterLookup("LearningDuration", LearningDurationLK)
        End Get
    End Property

    ''' <summary>
    ''' Subject lookups follow the same pattern, with keys "SubjectLK", "AvailableSubjectLK" and the
    ''' filter key "Subject".
    ''' </summary>
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            End If
            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            End If
            Return FilterLookup("Subject", SubjectLK)
        End Get
    End Property
#End Region

#Region "CollectionDataload"
    ''' <summary>
    ''' Fetches one item by ID, wraps it, initialises it and makes it the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionApplicantItemViewModel))
        Dim ReplyContext = New ServerObjectReplyContext(Of AuditionApplicantItemViewModel)
        ' The Using block disposes the proxy on both the early error return and the normal path.
        Using WebProxy = New AuditionApplicantItemProxy(UseMaster, False)
            Dim WebResult = Await WebProxy.AuditionApplicantItemLookupItemAsync(ID)
            ' On failure the reply carries the proxy's error context and no ReplyObject, and the
            ' current item is left unchanged.
            If WebResult.Success = False Then
                ReplyContext.SetError(WebResult.ErrorContext, "")
                Return ReplyContext
            End If
            ' The server model is first placed in an LKAuditionApplicantItemViewModel and then
            ' wrapped in an item view model that receives this collection as its owner.
            Dim LKViewModel As New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = WebResult.Model}, False)
            Dim OpReply = Await LKViewModel.InitialiseDataloadAsync()
            ReplyContext.ReplyObject = LKViewModel
            ' SetCurrentListItemAsync runs only after InitialiseDataloadAsync has completed, so
            ' the item is fully loaded when it becomes current.
            Await SetCurrentListItemAsync(LKViewModel)
        End Using
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Loads every item matching Predicate, where an empty string is passed straight to the proxy.
    ''' With ClearList True the existing rows are removed before the request is made, so a failed
    ''' request leaves the list empty. With ClearList False, new rows are loaded alongside the
    ''' existing ones.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If

        Using WebProxy = New AuditionApplicantItemProxy(UseMaster, False)
            Dim WebResult = Await WebProxy.AuditionApplicantItemLookupAsync(Predicate)
            ' An early return here also skips RefreshCollectionList, and the proxy's failure is
            ' converted to a ServerReplyContext for the caller.
            If WebResult.Success = False Then Return WebResult.ToServerReplyContext

            For Each Item In WebResult.ModelList
                ' Items are created and initialised one at a time in server order, each awaited
                ' before the next starts. No explicit Add appears, so each view model only
                ' receives this collection as its first argument.
                Dim OpReply = Await New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = Item}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' KeepCurrent asks the refresh to preserve the current record selection while the rebuilt
        ' list is shown.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        ' A fresh ServerReplyContext is returned on this path rather than the proxy's result
        ' object.
        Return New ServerReplyContext
    End Function
#End Region
End Class
