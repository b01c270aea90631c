' Exposes one pupil-exam record to the UI as bindable properties, each read through the same
' chain: design mode returns fixed values, otherwise the attached item model is read, and with no
' model the lookup view model supplies the value by column name. Writes go only to the item model;
' a write raises change notifications for the property and the display properties derived from it,
' then marks the model, this view model and, when attached, the parent collection as modified, and
' passes the old value to PropertyModified. Each field also has label, tooltip and visibility
' properties that first ask user code for an override and then fall back to localized text or
' view-mode rules. Lookup lists for exam boards and teachers come from the parent collection when
' there is one, and the lookup-derived read-only properties read through ExamBoard_ExamBoardLK and
' PupilID_PupilLK.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class PupilExamViewModel


  ''' <summary>
  ''' Builds the view model around one record. ParentCollection may be Nothing, because
  ''' ParentViewModel is read with ?.; with Attach True, though, the item is added to the parent
  ''' collection's VmList, so a parent is required in that case. The optional lookup view model and
  ''' ComplexViewModel flag are stored as given.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As PupilExamViewModelCollection, Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)

    Me.ParentListCollection = ParentCollection
    Me.ParentViewModel = ParentCollection?.ParentViewModel

    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attaching registers this item in the parent's VmList before initialisation. The Attached
    ' flag stored above later decides whether every setter also marks the parent collection as
    ' modified.
    If Attach Then
      Me.ParentCollection.VmList.Add(Me)
    End If
    Me.ItemTypeDsc = "PupilExams"

    ' Runs last, once the item model, lookup view model, flags and ItemTypeDsc have been assigned,
    ' so initialisation sees all of them.
    InitialiseViewModel()

  End Sub

  ''' <summary>
  ''' Replaces LKViewModel with a new lookup view model wrapping an empty LKPupilExamModel,
  ''' discarding whatever lookup was stored before; the LKPupilExamViewModel property casts this
  ''' value back to its concrete type.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim net As New LKPupilExamViewModel() With {.LKPupilExamModel = New LKPupilExamModel}
    Me.LKViewModel = net
  End Sub

#Region "Lookup Properties"


  ''' <summary>
  ''' Exam board lookup list. While a parent collection exists, every item returns the collection's
  ''' shared list and the private field is not read; the field only backs an item that has no
  ''' parent.
  ''' </summary>
  Public Property ExamBoardLK() As List(Of LKExamBoardViewModel)
    Get
      If Me.ParentCollection IsNot Nothing Then
        Return Me.ParentCollection.ExamBoardLK
      Else
        Return m_ExamBoardLK
      End If
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      ' The setter always writes the private field and, when ChangePropertyValue reports a change,
      ' notifies the ExamBoard binding. With a parent present, the getter keeps returning the
      ' collection's list rather than the value stored here.
      If ChangePropertyValue(Me.m_ExamBoardLK, value, "") Then
        RaisePropertyChanged("ExamBoard")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Entries the user may pick. GetAvailableLK is asked first and its result is copied into a new
  ''' list with ToList; failing that, the full list is filtered by FilterLookup under the key
  ''' ExamBoard; with no list at all the result is Nothing, so callers must test for it.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
    Get
      Dim LK = GetAvailableLK(Of LKExamBoardViewModel)()
      If LK IsNot Nothing Then
        Return LK.ToList()
      ElseIf ExamBoardLK IsNot Nothing Then
        Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same sourcing as ExamBoardLK: the parent collection's list wins, the private field backs a
  ''' parent-less item, and a changed value notifies the Teacher binding.
  ''' </summary>
  Public Property TeacherLK() As List(Of LKTeacherViewModel)
    Get
      If Me.ParentCollection IsNot Nothing Then
        Return Me.ParentCollection.TeacherLK
      Else
        Return m_TeacherLK
      End If
    End Get
    Set(value As List(Of LKTeacherViewModel))
      If ChangePropertyValue(Me.m_TeacherLK, value, "") Then
        RaisePropertyChanged("Teacher")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Resolved exactly as AvailableExamBoardLK, with the filter key Teacher. TeacherID_IsChecked
  ''' depends on this returning Nothing or an empty list when no teacher can be picked.
  ''' </summary>
  Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
    Get
      Dim LK = GetAvailableLK(Of LKTeacherViewModel)()
      If LK IsNot Nothing Then
        Return LK.ToList()
      ElseIf TeacherLK IsNot Nothing Then
        Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
      Else
        Return Nothing
      End If
    End Get
  End Property


#End Region

  ''' <summary>
  ''' Typed view of LKViewModel. CType returns Nothing when LKViewModel is Nothing and throws
  ''' InvalidCastException if it holds a lookup of another type.
  ''' </summary>
  Public ReadOnly Property LKPupilExamViewModel() As LKPupilExamViewModel
    Get
      Return CType(LKViewModel, LKPupilExamViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Delegates to the parent collection's root view model; an item without a parent collection has
  ''' no root and returns Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.RootViewModel
      End If
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Property  -  PupilExam  (PupilExam)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupilExam", "PupilExam")>
  Public Property PupilExam() As Guid
    Get
      ' Resolution order: design mode first, then the item model, then the lookup view model,
      ' where the value is read under the column name ID rather than PupilExam. With neither
      ' source, Nothing converts to the default Guid.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.PupilExam
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Guid)("ID")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Guid)
     Dim oldValue As Guid
     Dim Changed As Boolean

      ' Only an item backed by a model can be written; a lookup-only item silently ignores the
      ' assignment. ChangePropertyValue is given the model property and the new value and reports
      ' whether they differed; notifications are raised only on a change.
      If Me.ItemModel IsNot Nothing Then
        oldValue = Me.ItemModel.PupilExam
        Changed = Me.ChangePropertyValue(Me.ItemModel.PupilExam, value, "PupilExam")

        If Changed Then
          Me.RaisePropertyChanged("PupilExam")
        End If


        ' These steps run whether or not the value changed: the model is marked modified, then the
        ' parent collection when this item is attached, then this view model, and PropertyModified
        ' receives the old value captured before the write.
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
           Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("PupilExam", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilExam_Label As String
    Get
      Dim LabelText As String = ""
      ' UserGetLabelDsc fills LabelText and returns True when user code overrides the label;
      ' otherwise the localized string for key PupilExam is used, with Pupil Exam as its default
      ' text.
      If UserGetLabelDsc("PupilExam",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("PupilExam", "Pupil Exam")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilExam_Visible As Boolean
    Get
      ' Visibility follows a fixed precedence: Hide or Show from UserCodeCheckVisibility wins
      ' outright, Notspecified defers to the view mode, and any other result falls through to the
      ' final Return False.
      Select Case UserCodeCheckVisibility("PupilExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In this property every view-mode branch returns True, so Notspecified always shows the
          ' field; the branches only differ for fields that test their own value in Display mode,
          ' such as RetakeNo.
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              Return True
            Case TortenixCoreEnums.ViewModeEnum.Edit
              Return True
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly  Property PupilExam_ToolTip As String
    Get
      ' A user-defined tooltip wins. An empty result falls back to the localized text, and so does
      ' a Nothing string, because VB's string = treats Nothing as equal to an empty string.
      Dim TooltipText As String = UserDefinedToolTip("PupilExam")
      If TooltipText = "" Then
        TooltipText =XperiosLanguage.GetLanguageString("PupilExam_ToolTip","Enter Pupil Exam" )
      End If
      Return TooltipText
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Property  -  PupilID  (PupilID)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupilExam", "PupilID")>
  Public Property PupilID() As Guid
    Get
      ' Same chain as PupilExam; the lookup view model is read under the column PupilID.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.PupilID
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Guid)("PupilID")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Guid)
     Dim oldValue As Guid
     Dim Changed As Boolean

      If Me.ItemModel IsNot Nothing Then
        oldValue = Me.ItemModel.PupilID
        Changed = Me.ChangePropertyValue(Me.ItemModel.PupilID, value, "PupilID")

        ' A new pupil also invalidates PupilID_PupilIDLK, so bindings to the pupil lookup entry
        ' re-read it.
        If Changed Then
          Me.RaisePropertyChanged("PupilID")
          Me.RaisePropertyChanged("PupilID_PupilIDLK")
        End If


        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
           Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("PupilID", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilID_Label As String
    Get
      Dim LabelText As String = ""
      ' Here the override key and the localized key are both PupilID; the lookup-derived labels
      ' further down use a prefixed override key and an unprefixed localized key.
      If UserGetLabelDsc("PupilID",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same view-mode table as PupilExam_Visible: with no user override, the field shows in
          ' every mode.
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              Return True
            Case TortenixCoreEnums.ViewModeEnum.Edit
              Return True
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly  Property PupilID_ToolTip As String
    Get
      Dim TooltipText As String = UserDefinedToolTip("PupilID")
      If TooltipText = "" Then
        TooltipText =XperiosLanguage.GetLanguageString("PupilID_ToolTip","Enter Pupil ID" )
      End If
      Return TooltipText
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Property  -  RetakeNo  (RetakeNo)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupilExam", "RetakeNo")>
  Public Property RetakeNo() As Integer
    Get
      ' Design mode yields 1. Lookup values come through GetValue(Of Integer) under RetakeNo; with
      ' no source, Nothing converts to 0.
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.RetakeNo
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of  Integer)("RetakeNo")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer)
     Dim oldValue As Integer
     Dim Changed As Boolean

      ' Same write sequence as PupilExam: write and notify on change, then the modified flags and
      ' PropertyModified with the old value.
      If Me.ItemModel IsNot Nothing Then
        oldValue = Me.ItemModel.RetakeNo
        Changed = Me.ChangePropertyValue(Me.ItemModel.RetakeNo, value, "RetakeNo")

        If Changed Then
          Me.RaisePropertyChanged("RetakeNo")
        End If


        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
           Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("RetakeNo", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property RetakeNo_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("RetakeNo",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("RetakeNo", "Retake No")
      End If
    End Get
  End Property

  Public ReadOnly Property RetakeNo_Visible As Boolean
    Get
      ' With no user override, Display mode hides a zero retake number: RetakeNo 0 gives False and
      ' 2 gives True. Edit, View and any other mode show it.
      Select Case UserCodeCheckVisibility("RetakeNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              If RetakeNo = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly  Property RetakeNo_ToolTip As String
    Get
      Dim TooltipText As String = UserDefinedToolTip("RetakeNo")
      If TooltipText = "" Then
        TooltipText =XperiosLanguage.GetLanguageString("RetakeNo_ToolTip","Enter Retake No" )
      End If
      Return TooltipText
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Property  -  TeacherID  (TeacherID)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupilExam", "TeacherID")>
  Public Property TeacherID() As Guid?
    Get
      ' Nullable: an item model without a teacher returns Nothing rather than a Guid, and the
      ' lookup value is read as Guid? so an absent teacher stays Nothing.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.TeacherID.HasValue Then
          Return Me.ItemModel.TeacherID
        Else
          Return Nothing
        End If
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Guid?)("TeacherID")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Guid?)
     Dim oldValue As Guid?
     Dim Changed As Boolean

      If Me.ItemModel IsNot Nothing Then
        oldValue = Me.ItemModel.TeacherID
        Changed = Me.ChangePropertyValue(Me.ItemModel.TeacherID, value, "TeacherID")

        ' A changed teacher also refreshes TeacherID_Visible, whose Display-mode result depends on
        ' whether a teacher is set, and the TeacherID_TeacherIDLK binding.
        If Changed Then
          Me.RaisePropertyChanged("TeacherID")
          Me.RaisePropertyChanged("TeacherID_Visible")
          Me.RaisePropertyChanged("TeacherID_TeacherIDLK")
        End If


        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
           Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("TeacherID", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherID_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("TeacherID",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Check-box form of the optional teacher: checked exactly when TeacherID has a value. The setter
  ''' captures the previous check state for PropertyModified before changing anything.
  ''' </summary>
  Public Property TeacherID_IsChecked As Boolean
    Get
      Return TeacherID.HasValue
    End Get
    Set(value As Boolean)
     Dim oldValue As Boolean = TeacherID.HasValue
      ' Unchecking clears TeacherID through its own setter, so the full modified sequence and its
      ' notifications run.
      If value.Equals(False) Then
         TeacherID = CType(Nothing, Guid?)
      Else
        ' Checking needs something to pick. With AvailableTeacherLK Nothing or empty, a message is
        ' shown and TeacherID stays unset; otherwise the first available teacher is assigned
        ' through TeacherID_TeacherLK, so with three available teachers the one at index 0 is
        ' chosen.
        If Me.AvailableTeacherLK Is Nothing OrElse Me.AvailableTeacherLK.Count = 0 Then
          DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
        Else
          TeacherID_TeacherLK = AvailableTeacherLK(0)
          Me.RaisePropertyChanged("TeacherID_TeacherLK")
        End If
      End If

      ' These run on every path, including the empty-list one, so bindings re-read
      ' TeacherID.HasValue, which stays False when nothing could be assigned.
      Me.RaisePropertyChanged("TeacherID_IsChecked")
      Me.RaisePropertyChanged("TeacherID_Visible")
      Me.PropertyModified("TeacherID_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property TeacherID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' With no user override, Display mode hides an unset teacher; Edit, View and other
              ' modes show the field.
              If TeacherID Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly  Property TeacherID_ToolTip As String
    Get
      Dim TooltipText As String = UserDefinedToolTip("TeacherID")
      If TooltipText = "" Then
        TooltipText =XperiosLanguage.GetLanguageString("TeacherID_ToolTip","Enter Teacher ID" )
      End If
      Return TooltipText
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Property  -  TimeOfExam  (TimeOfExam)
  '||
  '==========================================================================================
  '==========================================================================================

  Public ReadOnly Property TimeOfExam_Formatted As String
      Get
          Dim TheFormattedValue As String = ""
          ' UserGetFormattedValue may supply the text itself; only when it returns False is the
          ' built-in format applied.
          If UserGetFormattedValue("TimeOfExam", TheFormattedValue) = False Then
            If TimeOfExam.HasValue Then
              ' Formats with the short time pattern of the UI culture, so the time of day
              ' appears in this text. With no time the result stays blank.
              TheFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:t}", TimeOfExam)
            End If
          End If
          Return TheFormattedValue
      End Get
  End Property

  <VSEditor("tblPupilExam", "TimeOfExam")>
  Public Property TimeOfExam() As DateTime?
    Get
      ' Design mode returns a fixed date. An item model without a time gives Nothing, and the
      ' lookup value is read as DateTime? so an absent time stays Nothing.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.TimeOfExam.HasValue Then
          Return Me.ItemModel.TimeOfExam
        Else
          Return Nothing
        End If
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of DateTime?)("TimeOfExam")
      End If
      Return Nothing
    End Get
    Set(ByVal value As DateTime?)
     Dim oldValue As DateTime?
     Dim Changed As Boolean

      If Me.ItemModel IsNot Nothing Then
        ' The old value is captured before the write so PropertyModified can report it.
        oldValue = Me.ItemModel.TimeOfExam
        Changed = Me.ChangePropertyValue(Me.ItemModel.TimeOfExam, value, "TimeOfExam")

        ' A change refreshes TimeOfExam_Formatted and TimeOfExam_Visible, both derived from this
        ' value.
        If Changed Then
          Me.RaisePropertyChanged("TimeOfExam")
          Me.RaisePropertyChanged("TimeOfExam_Formatted")
          Me.RaisePropertyChanged("TimeOfExam_Visible")
        End If


        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
           Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("TimeOfExam", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TimeOfExam_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("TimeOfExam",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("TimeOfExam", "Time Of Exam")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when TimeOfExam has a value.
  ''' </summary>
  Public Property TimeOfExam_IsChecked As Boolean
    Get
      Return TimeOfExam.HasValue
    End Get
    Set(value As Boolean)
     Dim oldValue As Boolean = TimeOfExam.HasValue
      If value.Equals(False) Then
         TimeOfExam = CType(Nothing, DateTime?)
      Else
        ' Checking sets today's date at midnight through Date.Now.Date, so TimeOfExam_Formatted,
        ' which shows only the short time, shows midnight in the UI culture's pattern until
        ' another time is entered.
        TimeOfExam = Date.Now.Date
      End If

      Me.RaisePropertyChanged("TimeOfExam_IsChecked")
      Me.RaisePropertyChanged("TimeOfExam_Visible")
      ' PupilExam-style change tracking for the check box: PropertyModified receives the state
      ' before the change, for example False when a time is first added.
      Me.PropertyModified("TimeOfExam_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property TimeOfExam_Visible As Boolean
    Get
      ' Same precedence as the other visibility properties; in Display mode an empty time hides
      ' the field, which is why the TimeOfExam setter raises this name.
      Select Case UserCodeCheckVisibility("TimeOfExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              If TimeOfExam Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly  Property TimeOfExam_ToolTip As String
    Get
      Dim TooltipText As String = UserDefinedToolTip("TimeOfExam")
      If TooltipText = "" Then
        TooltipText =XperiosLanguage.GetLanguageString("TimeOfExam_ToolTip","Enter Time Of Exam" )
      End If
      Return TooltipText
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Property  -  VenueFee  (VenueFee)
  '||
  '==========================================================================================
  '==========================================================================================

  Public ReadOnly Property VenueFee_Formatted As String
      Get
          Dim TheFormattedValue As String = ""
          ' Without a user format, {0:c} uses the current culture's currency format, because
          ' String.Format without a provider uses CurrentCulture, unlike TimeOfExam_Formatted,
          ' which passes CurrentUICulture. A fee of 12.5 shows as 12.50 with that culture's symbol
          ' where its currency has two decimals; zero is formatted too, never left blank.
          If UserGetFormattedValue("VenueFee", TheFormattedValue) = False Then
              TheFormattedValue = String.Format("{0:c}", VenueFee)
          End If
          Return TheFormattedValue
      End Get
  End Property

  <VSEditor("tblPupilExam", "VenueFee")>
  Public Property VenueFee() As Decimal
    Get
      ' Design mode returns 1; with neither model nor lookup, Nothing converts to zero.
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.VenueFee
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of  Decimal)("VenueFee")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Decimal)
     Dim oldValue As Decimal
     Dim Changed As Boolean

      If Me.ItemModel IsNot Nothing Then
        oldValue = Me.ItemModel.VenueFee
        Changed = Me.ChangePropertyValue(Me.ItemModel.VenueFee, value, "VenueFee")

        ' VenueFee_Formatted is refreshed together with the fee, since its text is derived from
        ' it.
        If Changed Then
          Me.RaisePropertyChanged("VenueFee")
          Me.RaisePropertyChanged("VenueFee_Formatted")
        End If


        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
           Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("VenueFee", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VenueFee_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("VenueFee",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("VenueFee", "Venue Fee")
      End If
    End Get
  End Property

  Public ReadOnly Property VenueFee_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' With no user override, Display mode hides a zero fee: 0 gives False while 12.5
              ' gives True.
              If VenueFee = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly  Property VenueFee_ToolTip As String
    Get
      Dim TooltipText As String = UserDefinedToolTip("VenueFee")
      If TooltipText = "" Then
        TooltipText =XperiosLanguage.GetLanguageString("VenueFee_ToolTip","Enter Venue Fee" )
      End If
      Return TooltipText
    End Get
  End Property


  '==========================================================================================
  '==========================================================================================
  '||
  '|| Lookup Property Definitions - ExamBoard - ExamBoardLK
  '||
  '==========================================================================================
  '==========================================================================================


#Region "Lookup - Property Definitions - ExamBoard - ExamBoardLK"

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Custom Property  -  ExamBoard_ExamBoardName  (ExamBoardName)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength := 50)>
  Public ReadOnly Property ExamBoard_ExamBoardName() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ExamBoardName Value)"
      Else
        ' Read through ExamBoard_ExamBoardLK; the ?. operator yields Nothing when no exam board
        ' entry is resolved, instead of throwing.
        Return Me.ExamBoard_ExamBoardLK?.ExamBoardName
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("ExamBoard_ExamBoardName",LabelText) = True Then
        Return LabelText
      Else
        ' The override key carries the ExamBoard prefix, but the localized text is looked up under
        ' the unprefixed key ExamBoardName.
        Return XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' VB's string = treats Nothing as equal to an empty string, so Display mode hides
              ' the name both when it is blank and when no exam board is resolved.
              If ExamBoard_ExamBoardName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("ExamBoard_Archive",LabelText) = True Then
        Return LabelText
      Else
        ' Uses the override key ExamBoard_Archive and the plain localized key Archive.
        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      ' With no user override, the Archive column shows in every view mode.
      Select Case UserCodeCheckVisibility("ExamBoard_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              Return True
            Case TortenixCoreEnums.ViewModeEnum.Edit
              Return True
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Custom Property  -  ExamBoard_GradeCnt  (GradeCnt)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("", "GradeCnt")>
  Public ReadOnly Property ExamBoard_GradeCnt() As Integer?
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' Integer? because the count comes through ?. and stays Nothing when no exam board is
        ' resolved; design mode returns 1.
        Return Me.ExamBoard_ExamBoardLK?.GradeCnt
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_GradeCnt_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("ExamBoard_GradeCnt",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
      End If
    End Get
  End Property

  Public ReadOnly Property ExamBoard_GradeCnt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_GradeCnt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' With no exam board, ExamBoard_GradeCnt = 0 evaluates to Nothing, which If treats
              ' as False, so the Else branch shows the field; a resolved count of 0 hides it and
              ' any other count shows it.
              If ExamBoard_GradeCnt = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Lookup Property Definitions - PupilID - PupilIDLK
  '||
  '==========================================================================================
  '==========================================================================================


#Region "Lookup - Property Definitions - PupilID - PupilIDLK"

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Custom Property  -  PupilID_PupilNo  (PupilNo)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupil", "PupilNo")>
  Public ReadOnly Property PupilID_PupilNo() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' If(…, 0) turns a missing pupil entry into 0 rather than Nothing, which keeps the return
        ' type a plain Integer.
        Return If(Me.PupilID_PupilLK?.PupilNo, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("PupilID_PupilNo",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_PupilNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' Because a missing pupil reads as 0, Display mode hides the number both when it is
              ' zero and when no pupil entry is resolved.
              If PupilID_PupilNo = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Custom Property  -  PupilID_LastName  (LastName)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblContact", "LastName", MaxLength := 30)>
  Public ReadOnly Property PupilID_LastName() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        ' Nothing when no pupil entry is resolved.
        Return Me.PupilID_PupilLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("PupilID_LastName",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' Nothing and empty strings compare equal here, so Display mode hides the last name
              ' when it is blank or when no pupil is resolved.
              If PupilID_LastName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Custom Property  -  PupilID_DietaryNeeds  (DietaryNeeds)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupil", "DietaryNeeds", MaxLength := 10000)>
  Public ReadOnly Property PupilID_DietaryNeeds() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DietaryNeeds Value)"
      Else
        ' Read from the same pupil lookup entry as PupilNo and LastName; Nothing when none is
        ' resolved.
        Return Me.PupilID_PupilLK?.DietaryNeeds
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Label As String
    Get
      Dim LabelText As String = ""
      If UserGetLabelDsc("PupilID_DietaryNeeds",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case TortenixCoreEnums.ViewModeEnum.Display
              ' Blank or missing dietary needs are hidden in Display mode; other modes show the
              ' field.
              If PupilID_DietaryNeeds = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  '==========================================================================================
  '==========================================================================================
  '||
  '|| Custom Property  -  PupilID_MedicalNotes  (MedicalNotes)
  '||
  '==========================================================================================
  '==========================================================================================

  <VSEditor("tblPupil", "MedicalNotes", MaxLength := 10000)>
  Public ReadOnly Property PupilID_MedicalNotes() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(MedicalNotes Value)"
      Else
        ' Nothing when no pupil entry is resolved through PupilID_PupilLK.
        Return Me.PupilID_PupilLK?.MedicalNotes
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Label As String
    Get
      Dim LabelText As String = ""
      ' Follows the same key split as the other lookup fields: the override key
      ' PupilID_MedicalNotes, then the unprefixed localized key MedicalNotes with default text
      ' Medical Notes.
      If UserGetLabelDsc("PupilID_MedicalNotes",LabelText) = True Then
        Return LabelText
      Else
        Return XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
      End If
    End Get
  End Property


#End Region


End Class
