' Builds a list of attendance-selection item view models for one tuition applicant and provides
' column header labels for displaying them. GetItemsAsync fetches the rows through DiaryProxy and
' passes the reply to LoadListAsync, which rebuilds the items and then refreshes the collection so
' the first record is current. Each column label checks for a user-defined label first and falls
' back to a language string with an English default. Callers must use one of the constructors
' before loading, because InitialiseViewModel runs only there.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Diary_SelectPupilAttendanceViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectPupilAttendanceViewModel)




  ''' <summary>
  ''' Standalone use: the collection is flagged as not being a dependency view model, and no root or
  ''' parent is set.
  ''' </summary>
  Public Sub New()

    IsDependancyViewModel = False
    InitialiseViewModel()

  End Sub


  ''' <summary>
  ''' Nested use: the root and parent are assigned before InitialiseViewModel is called, and the
  ''' collection is marked as not complex.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

    SetRootViewModel(RootViewModel)

    Me.ParentViewModel = ParentViewModel

    ComplexViewModel = False

    InitialiseViewModel()

  End Sub

  ''' <summary>
  ''' Wraps an existing model in a new item view model owned by this collection. Unlike
  ''' LoadListAsync, it does not call InitialiseDataloadAsync on the new item.
  ''' </summary>
  Public Function Add(Diary_SelectPupilAttendanceModel As Diary_SelectPupilAttendanceModel) As Diary_SelectPupilAttendanceViewModel

    Return New Diary_SelectPupilAttendanceViewModel(Me, True) With {.ItemModel = Diary_SelectPupilAttendanceModel}

  End Function


#Region " Select Lookup"
  ''' <summary>
  ''' Returns the raw server reply so the caller can inspect Success and the returned models. The
  ''' list is already reloaded when the task completes.
  ''' </summary>
  Public Async Function GetItemsAsync(TuitionApplicant As Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of Diary_SelectPupilAttendanceModel))

    Dim ServerReply = Await New DiaryProxy(UseMaster, False).SelectPupilAttendanceAsync(TuitionApplicant)

    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  ''' <summary>
  ''' On success, VmList is cleared before the new items are built, so earlier rows never mix with
  ''' this reply. On failure, the existing items are kept.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilAttendanceModel)) As System.Threading.Tasks.Task

    If ServerReply.Success Then

      VmList.Clear()

      For Each ItemModel As Diary_SelectPupilAttendanceModel In ServerReply.ModelList
        ' Each item is built with this collection as its owner and loads its data one at a time,
        ' in the order of ModelList.
        Dim ItemViewModel As ListItemBaseViewModel = New Diary_SelectPupilAttendanceViewModel(Me, True) With {.ItemModel = ItemModel}
        Await ItemViewModel.InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("VmList")

    End If

    ' This runs even when the reply failed, so the current record is reset to the first item of
    ' whatever list remains.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

  End Function


#End Region

#Region "collection properties"
  ''' <summary>
  ''' Every _ColLabel property follows this pattern: UserGetLabelDsc fills ColLabel and returns True
  ''' when a user label exists. Otherwise, the language lookup for the same key supplies the text,
  ''' with the given English default.
  ''' </summary>
  Public ReadOnly Property AcademicYearTerm_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("AcademicYearTerm", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
      Return ColLabel
    End Get
  End Property

  ''' <summary>
  ''' The description key shares its default text with AcademicYearTerm, so both columns show the
  ''' same header unless a user label or language string differs.
  ''' </summary>
  Public ReadOnly Property AcademicYearTermDsc_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("AcademicYearTermDsc", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property AssessmentCode_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("AssessmentCode", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property DiaryID_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("DiaryID", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property LessonStatus_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("LessonStatus", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("LessonStatus", "Lesson Status")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property Notes_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("Notes", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property Present_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("Present", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("Present", "Present")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property RegisterKey_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("RegisterKey", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property RegisterKeyChar_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("RegisterKeyChar", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property SessionNo_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("SessionNo", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property StartDateTime_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("StartDateTime", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      Return ColLabel
    End Get
  End Property

  ''' <summary>
  ''' The key is StatusDsc, but the default header is just "Status".
  ''' </summary>
  Public ReadOnly Property StatusDsc_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If (UserGetLabelDsc("StatusDsc", ColLabel) = False) Then ColLabel = XperiosLanguage.GetLanguageString("StatusDsc", "Status")
      Return ColLabel
    End Get
  End Property


#End Region

End Class
