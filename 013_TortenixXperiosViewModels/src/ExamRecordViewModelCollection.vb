' Backs a list of exam record view models: it supplies column header text, exposes lookup lists
' for editing, and loads exam record lookup data through an ExamRecordProxy. The constructor wires
' up the root view model, the parent view model and the dependency flag, then initialises the view
' model. Each column label returns a user override when one exists and otherwise falls back to a
' language string. In dependency mode, each lookup property reads the parent's property of the
' same name through GetValue; otherwise it uses its own backing field and FilterLookup.
' GetLookupListAsync and GetLookupItemAsync build ExamRecordViewModel items from proxy replies,
' handing Me to each new item.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModelCollection
  Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)


#Region "Constructor"

  ''' <summary>
  ''' The root, parent and dependency flag are all assigned before InitialiseViewModel runs, so
  ''' initialisation sees them. With the default IsDependancyViewModel of True, every lookup getter
  ''' dereferences ParentViewModel, so that argument must not be Nothing in that mode.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()

    'Set Root View Model
    SetRootViewModel(RootViewModel)

    'Set Parent View Model
    Me.ParentViewModel = ParentViewModel

    'Is Dependancy or Master Viewmodel
    Me.IsDependancyViewModel = IsDependancyViewModel

    'Forcing this to false as we dont need a complex viewmodel of the complex viewmodel - its kinda pointless to have
    ComplexViewModel = False

    'Init View Model
    InitialiseViewModel()

  End Sub


#End Region


#Region "Column Labels"

  ''' <summary>
  ''' Every _ColLabel property follows the same pattern, keyed by the property name without its
  ''' suffix. If UserGetLabelDsc returns True, strReturn is returned as it stands after that call.
  ''' Otherwise it is the language string for the key. For example, with no override this returns
  ''' GetLanguageString("Activity", "Activity").
  ''' </summary>
  Public ReadOnly Property Activity_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("Activity", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("Activity", "Activity")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property DatePassed_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("DatePassed", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("DatePassed", "Date Passed")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property ExamBoard_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("ExamBoard", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("ExamBoardGrade", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property ExamBoardSubject_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("ExamBoardSubject", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("ExamBoardSubject", "Exam Board Subject")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property ExamCode_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("ExamCode", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("ExamCode", "Exam Code")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property ExamRecord_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("ExamRecord", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("ExamRecord", "Exam Record")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("ExamSessionApplicant", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  ''' <summary>
  ''' The key and the English fallback differ only in spacing, so with no override the header reads
  ''' "Group Member ID" unless the language table maps the key to other text.
  ''' </summary>
  Public ReadOnly Property GroupMemberID_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("GroupMemberID", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property LevelAchieved_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("LevelAchieved", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("LevelAchieved", "Level Achieved")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property Notes_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("Notes", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("Notes", "Notes")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property PupilID_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("PupilID", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property Subject_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("Subject", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("Subject", "Subject")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property TeacherID_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("TeacherID", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ColLabel As String
    Get

      'Get value
      Dim strReturn As String = ""

      'Override Label
      If UserGetLabelDsc("TuitionApplicant", strReturn) = False Then

        'Get Default Value
        strReturn = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")

      End If

      'Return Value
      Return strReturn

    End Get
  End Property


#End Region


#Region "Functions"

  ''' <summary>
  ''' Adds exactly one to RootViewModel.UpdateStages when at least one item has a pending add,
  ''' modify or delete, however many such items there are. For example, three modified items give +1
  ''' and zero such items give +0. Each call can add again, and nothing happens when RootViewModel
  ''' is Nothing.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing Then
      ' AndAlso skips items whose ItemModelBase is Nothing, so those never count as changed.
      If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub


#End Region

#Region "Lookup functions"


  ''' <summary>
  ''' The setter writes m_ActivityLK in both modes, but the getter reads that field only when
  ''' IsDependancyViewModel is False. In dependency mode it returns whatever the parent's ActivityLK
  ''' holds.
  ''' </summary>
  Public Property ActivityLK As List(Of LKActivityViewModel)
    Get
      If IsDependancyViewModel = True Then
        ' GetValue is called with the property name as a string, so the parent must expose a
        ' property with exactly this name and this list type.
        Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
      Else
        Return m_ActivityLK
      End If
    End Get
    Set(value As List(Of LKActivityViewModel))
      m_ActivityLK = value
    End Set
  End Property
  Private m_ActivityLK As List(Of LKActivityViewModel)

  ''' <summary>
  ''' Read-only. In master mode it passes the key "Activity" and the current ActivityLK to
  ''' FilterLookup. In dependency mode it takes the parent's AvailableActivityLK instead.
  ''' </summary>
  Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
      Else
        Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same two-mode pattern as ActivityLK, backed by m_ExamBoardLK.
  ''' </summary>
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      If IsDependancyViewModel = True Then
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

  Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
      Else
        Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same two-mode pattern, backed by m_ExamBoardGradeLK.
  ''' </summary>
  Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel = True Then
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

  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
      Else
        Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same two-mode pattern, backed by m_SubjectLK.
  ''' </summary>
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel = True Then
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

  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same two-mode pattern, backed by m_TeacherLK.
  ''' </summary>
  Public Property TeacherLK As List(Of LKTeacherViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
      Else
        Return m_TeacherLK
      End If
    End Get
    Set(value As List(Of LKTeacherViewModel))
      m_TeacherLK = value
    End Set
  End Property
  Private m_TeacherLK As List(Of LKTeacherViewModel)

  Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
      Else
        ' The key passed to FilterLookup here is "Teacher", while the column label key is
        ' "TeacherID".
        Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
      End If
    End Get
  End Property


#End Region


#Region "Lookup Data"

  ''' <summary>
  ''' Fetches one exam record lookup model by ID. On failure it returns a reply that carries the
  ''' proxy's error and has no ReplyObject, and the current item stays as it was. On success it
  ''' wraps the model in a new ExamRecordViewModel, loads its data, and makes it the current list
  ''' item.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ExamRecordViewModel))

    'Reply
    Dim objReturn As New ServerObjectReplyContext(Of ExamRecordViewModel)

    ' The Using block disposes the proxy on every exit path, including the early return on
    ' failure.
    Using objProxy As New ExamRecordProxy(UseMaster, False)

      'Get Lookup Item
      Dim objReply As ServerLKModelReplyContext(Of LKExamRecordModel) = Await objProxy.ExamRecordLookupItemAsync(ID)

      If objReply.Success = False Then
        ' The error context is copied from the proxy reply, and the second argument is passed as
        ' an empty string.
        objReturn.SetError(objReply.ErrorContext, "")
        Return objReturn
      End If

      'Create View Model
      Dim objViewModel As New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = objReply.Model}, False)
      ' Data loading is awaited before the item is published in the reply or made current, so
      ' callers receive an initialised item.
      Await objViewModel.InitialiseDataloadAsync()

      objReturn.ReplyObject = objViewModel

      'Set Current Item
      Await SetCurrentListItemAsync(objViewModel)

    End Using

    Return objReturn

  End Function

  ''' <summary>
  ''' Fetches every lookup model that matches Predicate and builds one view model per model. With
  ''' ClearList False, the existing entries in VmList are kept. The result is either the proxy's
  ''' failure converted to a ServerReplyContext or a new ServerReplyContext on success.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    'Clear List
    If ClearList Then
      ' Clearing happens before the fetch, so a failed fetch with ClearList True leaves VmList
      ' empty and unrefreshed.
      VmList.Clear()
    End If

    Using objProxy As New ExamRecordProxy(UseMaster, False)

      'Get Lookup List
      Dim objReply As ServerLKModelListReplyContext(Of LKExamRecordModel) = Await objProxy.ExamRecordLookupAsync(Predicate)

      If objReply.Success = False Then
        ' Returning here skips RefreshCollectionList, and it also abandons any view models already
        ' built in this call.
        Return objReply.ToServerReplyContext()
      End If

      'Create View Models
      For Each objModel As LKExamRecordModel In objReply.ModelList
        ' Each view model gets Me as its first argument, and the loop drops its own reference, so
        ' any link from the item to this collection comes only through that argument.
        Dim objViewModel As New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = objModel}, False)
        ' Items are initialised one at a time in reply order. The next item is not created until
        ' the current one has finished loading.
        Await objViewModel.InitialiseDataloadAsync()
      Next

    End Using

    'Refresh List
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetNone)

    ' Reached only on success, after the refresh, which is done with SetCurrentRecordEnum.SetNone.
    Return New ServerReplyContext()

  End Function

#End Region

End Class
