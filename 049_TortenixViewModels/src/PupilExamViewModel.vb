' Exposes one pupil exam row to the UI as bindable properties with labels, visibility flags,
' tooltips and formatted text. Each data property reads through a fixed chain: a sample value in
' design mode, then the typed ItemModel, then the LKPupilExamViewModel lookup row, then the type's
' default. Each setter writes to ItemModel, raises change notifications, flags the model, this
' item and (when attached) the parent collection as modified, and reports the old value through
' PropertyModified. Labels, tooltips, formatted text and visibility first ask the user-code hooks
' and fall back to built-in defaults only when a hook supplies nothing.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class PupilExamViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Backing field for ParentCollection; the setter also copies it into the base class's
  ''' ParentListCollection.
  ''' </summary>
  Private m_ParentCollection As PupilExamViewModelCollection
  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Private m_TeacherLK As List(Of LKTeacherViewModel)
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
  Private m_TeacherID_TeacherLK As LKTeacherViewModel

  ''' <summary>
  ''' Overloads hides the base member with a strongly typed collection, so the typed and base
  ''' references must stay the same object; the setter keeps them in step.
  ''' </summary>
  Public Overloads Property ParentCollection As PupilExamViewModelCollection
    Get
      Return m_ParentCollection

    End Get
    Set(value As PupilExamViewModelCollection)
      ' An empty name is passed, so ChangePropertyValue raises no notification by name; the next
      ' line raises it explicitly and only when a change was reported.
      If ChangePropertyValue(Of PupilExamViewModelCollection)(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        ' Assigning the same collection again reports no change, so ParentListCollection is
        ' updated only when the reference actually changes.
        Me.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' A typed view over ItemModelBase: reading casts the stored base model, and writing stores the
  ''' value back into the base, so both names always refer to the same model.
  ''' </summary>
  Public Overloads Property ItemModel As Models.PupilExamModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Models.PupilExamModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The key property; unlike the other fields, the lookup fallback reads it from the column named
  ''' "ID", not from a column named after the property.
  ''' </summary>
  <VSEditor("tblPupilExam", "PupilExam")>
  Public Property PupilExam As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' ItemModel takes priority over the lookup row, so once a model is assigned, the lookup
        ' values are ignored for every property in this class.
        If Not ItemModel Is Nothing Then
          Return ItemModel.PupilExam
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of Guid)("ID")
        End If
        ' Returning Nothing from a Guid property yields the default Guid, so an item with neither
        ' a model nor a lookup row reports an empty key.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' The old value is read before ChangePropertyValue runs, so PropertyModified receives the
      ' value from before the write. Every setter here dereferences ItemModel, so a model must be
      ' assigned before any property is set.
      Dim OldPupilExam = ItemModel.PupilExam
      ' PropertyChanged is raised only when ChangePropertyValue reports that the value differed.
      If ChangePropertyValue(Of Guid)(ItemModel.PupilExam, value, "PupilExam") Then RaisePropertyChanged("PupilExam")
      ' This and the modified flags below run whether or not the value changed, so assigning an
      ' identical value still marks the row, the item and the attached collection as modified.
      ItemModel.MarkAsModified()
      ' ParentCollection is touched only while Attached is True, so a detached item can be edited
      ' without a parent collection.
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' PropertyModified runs last, after the model and the flags have been updated, and it
      ' receives the property name, the captured old value and True.
      PropertyModified(Of Guid)("PupilExam", OldPupilExam, True)
    End Set
  End Property

  ''' <summary>
  ''' The label comes from UserGetLabelDsc when that returns True; otherwise GetTextString is given
  ''' the key and an English fallback such as "Pupil Exam".
  ''' </summary>
  Public ReadOnly Property PupilExam_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("PupilExam", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("PupilExam", "Pupil Exam")
      End If
      Return CustomLabel
    End Get
  End Property

  ''' <summary>
  ''' Visibility is decided in two stages: a user-code override (Hide or Show) wins outright, and
  ''' only NotSet falls through to rules based on the view mode.
  ''' </summary>
  Public ReadOnly Property PupilExam_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          ' Without an override, the key field shows in every view mode, while the other fields
          ' hide an empty value in read-only mode.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
        Case Else
          ' This branch is reached only for an enum value outside the three handled above; a debug
          ' build stops here, and in every build the field is hidden.
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user-defined tooltip wins; otherwise a fixed English prompt naming the property is returned.
  ''' </summary>
  Public ReadOnly Property PupilExam_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("PupilExam")
      ' In Visual Basic, comparing a string with "" is also True when the string is Nothing, so a
      ' missing tooltip and an empty one both fall back to the default.
      If custTip = "" Then
        custTip = "Enter PupilExam"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' The editor attribute carries a 50-character limit, but the setter itself accepts any string
  ''' that is not Nothing.
  ''' </summary>
  <VSEditor("tblPupilExam", "ExamCode", MaxLength:=50)>
  Public Property ExamCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExamCode Value)"
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.ExamCode
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of String)("ExamCode")
        End If
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely, with no change, no flag and no notification, while
      ' an empty string is stored normally.
      If value Is Nothing Then Return
      Dim OldExamCode = ItemModel.ExamCode
      If ChangePropertyValue(Of String)(ItemModel.ExamCode, value, "ExamCode") Then RaisePropertyChanged("ExamCode")
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of String)("ExamCode", OldExamCode, True)
    End Set
  End Property

  Public ReadOnly Property ExamCode_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("ExamCode", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("ExamCode", "Exam Code")
      End If
      Return CustomLabel
    End Get
  End Property
  Public ReadOnly Property ExamCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' The comparison with "" is True for both Nothing and an empty string, so in
              ' read-only mode a blank exam code hides the field.
              If ExamCode = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamCode_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("ExamCode")
      If custTip = "" Then
        custTip = "Enter ExamCode"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' Integer property; with neither a model nor a lookup row, Return Nothing gives 0.
  ''' </summary>
  <VSEditor("tblPupilExam", "RetakeNo")>
  Public Property RetakeNo As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.RetakeNo
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of Integer)("RetakeNo")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      Dim OldRetakeNo = ItemModel.RetakeNo
      If ChangePropertyValue(Of Integer)(ItemModel.RetakeNo, value, "RetakeNo") Then RaisePropertyChanged("RetakeNo")
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Integer)("RetakeNo", OldRetakeNo, True)
    End Set
  End Property

  Public ReadOnly Property RetakeNo_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("RetakeNo", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("RetakeNo", "Retake No")
      End If
      Return CustomLabel
    End Get
  End Property
  Public ReadOnly Property RetakeNo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("RetakeNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' For an Integer, comparing with Nothing means comparing with 0. For example,
              ' RetakeNo = 0 hides the field in read-only mode, while RetakeNo = 1 shows it.
              If RetakeNo = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RetakeNo_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("RetakeNo")
      If custTip = "" Then
        custTip = "Enter RetakeNo"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' A user hook may supply the display text; otherwise the fee is formatted as currency.
  ''' </summary>
  Public ReadOnly Property ExamFee_Formatted As String
    Get
      Dim Val = ""
      If Not UserGetFormattedValue("ExamFee", Val) Then
        ' String.Format without a provider uses the current culture, so 12.5 shows as "$12.50"
        ' under en-US and as "£12.50" under en-GB.
        Val = String.Format("{0:c}", ExamFee)
      End If
      Return Val
    End Get
  End Property
  <VSEditor("tblPupilExam", "ExamFee")>
  Public Property ExamFee As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.ExamFee
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of Decimal)("ExamFee")
        End If
        ' Returning Nothing from a Decimal property gives 0, so a missing row formats as a zero
        ' amount.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      Dim OldExamFee = ItemModel.ExamFee
      ' The formatted twin is notified together with the raw value, so bound text that shows
      ' ExamFee_Formatted refreshes on each change.
      If ChangePropertyValue(Of Decimal)(ItemModel.ExamFee, value, "ExamFee") Then
        RaisePropertyChanged("ExamFee")
        RaisePropertyChanged("ExamFee_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Decimal)("ExamFee", OldExamFee, True)
    End Set
  End Property

  Public ReadOnly Property ExamFee_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("ExamFee", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("ExamFee", "Exam Fee")
      End If
      Return CustomLabel
    End Get
  End Property
  Public ReadOnly Property ExamFee_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A fee of exactly 0 equals Nothing for a Decimal, so a zero fee is hidden in
              ' read-only mode but shown in edit modes.
              If ExamFee = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamFee_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("ExamFee")
      If custTip = "" Then
        custTip = "Enter ExamFee"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as ExamFee_Formatted: the user hook first, then current-culture
  ''' currency text.
  ''' </summary>
  Public ReadOnly Property AccompanistFee_Formatted As String
    Get
      Dim Val = ""
      If Not UserGetFormattedValue("AccompanistFee", Val) Then
        Val = String.Format("{0:c}", AccompanistFee)
      End If
      Return Val
    End Get
  End Property
  <VSEditor("tblPupilExam", "AccompanistFee")>
  Public Property AccompanistFee As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.AccompanistFee
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of Decimal)("AccompanistFee")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      Dim OldAccompanistFee = ItemModel.AccompanistFee
      ' Both AccompanistFee and AccompanistFee_Formatted are raised, and only when the value
      ' changed.
      If ChangePropertyValue(Of Decimal)(ItemModel.AccompanistFee, value, "AccompanistFee") Then
        RaisePropertyChanged("AccompanistFee")
        RaisePropertyChanged("AccompanistFee_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Decimal)("AccompanistFee", OldAccompanistFee, True)
    End Set
  End Property

  Public ReadOnly Property AccompanistFee_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("AccompanistFee", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("AccompanistFee", "Accompanist Fee")
      End If
      Return CustomLabel
    End Get
  End Property
  Public ReadOnly Property AccompanistFee_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AccompanistFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' In read-only mode a zero accompanist fee hides the field, because a Decimal
              ' compared with Nothing is compared with 0.
              If AccompanistFee = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AccompanistFee_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("AccompanistFee")
      If custTip = "" Then
        custTip = "Enter AccompanistFee"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' The user hook comes first; otherwise currency text is built from VenueFee in the current
  ''' culture.
  ''' </summary>
  Public ReadOnly Property VenueFee_Formatted As String
    Get
      Dim Val = ""
      If Not UserGetFormattedValue("VenueFee", Val) Then
        Val = String.Format("{0:c}", VenueFee)
      End If
      Return Val
    End Get
  End Property
  <VSEditor("tblPupilExam", "VenueFee")>
  Public Property VenueFee As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.VenueFee
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of Decimal)("VenueFee")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      Dim OldVenueFee = ItemModel.VenueFee
      If ChangePropertyValue(Of Decimal)(ItemModel.VenueFee, value, "VenueFee") Then
        RaisePropertyChanged("VenueFee")
        RaisePropertyChanged("VenueFee_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Decimal)("VenueFee", OldVenueFee, True)
    End Set
  End Property

  Public ReadOnly Property VenueFee_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("VenueFee", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("VenueFee", "Venue Fee")
      End If
      Return CustomLabel
    End Get
  End Property
  Public ReadOnly Property VenueFee_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VenueFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A zero venue fee counts as empty and hides the field in read-only mode.
              If VenueFee = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VenueFee_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("VenueFee")
      If custTip = "" Then
        custTip = "Enter VenueFee"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' Returns an empty string when the date is unset, so bound text stays blank rather than showing
  ''' a default date.
  ''' </summary>
  Public ReadOnly Property DateOfExam_Formatted As String
    Get
      Dim Val = ""
      If Not UserGetFormattedValue("DateOfExam", Val) Then
        ' The "dd-MMM-yy" pattern uses the UI culture for the month name: day 5 of March gives
        ' "05-Mar-" followed by a two-digit year, and other cultures give their own abbreviation.
        If DateOfExam.HasValue Then Val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateOfExam)
      End If
      Return Val
    End Get
  End Property
  ''' <summary>
  ''' A nullable date: Nothing means no exam date, and that drives DateOfExam_IsChecked and the
  ''' read-only visibility.
  ''' </summary>
  <VSEditor("tblPupilExam", "DateOfExam")>
  Public Property DateOfExam As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      Else
        If Not ItemModel Is Nothing Then
          ' A model without a date yields a Nothing Date?, not a default date.
          If ItemModel.DateOfExam.HasValue Then
            Return ItemModel.DateOfExam
          Else
            Return Nothing
          End If
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          ' The lookup row is read as Date?, so a missing date in the lookup also comes back as
          ' Nothing.
          Return LKPupilExamViewModel.GetValue(Of Date?)("DateOfExam")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      Dim OldDateOfExam = ItemModel.DateOfExam
      ' The value and its formatted text are notified together, but only when the stored date
      ' actually changed.
      If ChangePropertyValue(Of Date?)(ItemModel.DateOfExam, value, "DateOfExam") Then
        RaisePropertyChanged("DateOfExam")
        RaisePropertyChanged("DateOfExam_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Date?)("DateOfExam", OldDateOfExam, True)
    End Set
  End Property

  Public ReadOnly Property DateOfExam_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("DateOfExam", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("DateOfExam", "Date Of Exam")
      End If
      Return CustomLabel
    End Get
  End Property
  ''' <summary>
  ''' A checkbox view of whether a date is set: it is checked exactly when DateOfExam has a value.
  ''' </summary>
  Public Property DateOfExam_IsChecked As Boolean
    Get
      Return DateOfExam.HasValue
    End Get
    Set(value As Boolean)
      ' The prior checked state is captured before the date is changed, so PropertyModified
      ' reports the state from before the click.
      Dim PrevValue = DateOfExam.HasValue
      If value = False Then
        ' Clearing goes through the full DateOfExam setter, so the model, the item and the
        ' attached collection are all marked modified.
        DateOfExam = Nothing
      Else
        ' Checking the box always stores today's date at midnight, replacing any date that was
        ' already set, even if the box was already checked.
        DateOfExam = Date.Now.Date
      End If
      RaisePropertyChanged("DateOfExam_IsChecked")
      RaisePropertyChanged("DateOfExam_Visible")
      ' Reported under its own name with the old Boolean, in addition to the DateOfExam change the
      ' setter above has already reported.
      PropertyModified(Of Boolean)("DateOfExam_IsChecked", PrevValue, True)
    End Set
  End Property

  Public ReadOnly Property DateOfExam_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DateOfExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' In read-only mode an unset date hides the field; an edit mode always shows it so a
              ' date can be entered.
              If Not DateOfExam.HasValue Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateOfExam_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("DateOfExam")
      If custTip = "" Then
        custTip = "Enter DateOfExam"
      End If
      Return custTip
    End Get
  End Property

  Public ReadOnly Property TimeOfExam_Formatted As String
    Get
      Dim Val = ""
      ' The user hook comes first; when the time is unset the result stays an empty string.
      If Not UserGetFormattedValue("TimeOfExam", Val) Then
        ' This uses the short time pattern of the UI culture, so the time of day appears in
        ' this text.
        If TimeOfExam.HasValue Then Val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:t}", TimeOfExam)
      End If
      Return Val
    End Get
  End Property
  ''' <summary>
  ''' Stored as a nullable Date; only its time of day reaches TimeOfExam_Formatted.
  ''' </summary>
  <VSEditor("tblPupilExam", "TimeOfExam")>
  Public Property TimeOfExam As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      Else
        If Not ItemModel Is Nothing Then
          If ItemModel.TimeOfExam.HasValue Then
            Return ItemModel.TimeOfExam
          Else
            Return Nothing
          End If
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          ' As with the date, the lookup value is read as Date?, so a missing time comes back as
          ' Nothing.
          Return LKPupilExamViewModel.GetValue(Of Date?)("TimeOfExam")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      Dim OldTimeOfExam = ItemModel.TimeOfExam
      ' TimeOfExam_Formatted is re-raised only when the stored value changed.
      If ChangePropertyValue(Of Date?)(ItemModel.TimeOfExam, value, "TimeOfExam") Then
        RaisePropertyChanged("TimeOfExam")
        RaisePropertyChanged("TimeOfExam_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Date?)("TimeOfExam", OldTimeOfExam, True)
    End Set
  End Property

  Public ReadOnly Property TimeOfExam_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("TimeOfExam", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("TimeOfExam", "Time Of Exam")
      End If
      Return CustomLabel
    End Get
  End Property
  ''' <summary>
  ''' Checked exactly when TimeOfExam has a value; unchecking clears it through the full setter.
  ''' </summary>
  Public Property TimeOfExam_IsChecked As Boolean
    Get
      Return TimeOfExam.HasValue
    End Get
    Set(value As Boolean)
      Dim PrevValue = TimeOfExam.HasValue
      If value = False Then
        TimeOfExam = Nothing
      Else
        ' Checking stores today's date at midnight, so the formatted time shows midnight in the UI
        ' culture's short time pattern until a real time is entered.
        TimeOfExam = Date.Now.Date
      End If
      RaisePropertyChanged("TimeOfExam_IsChecked")
      ' TimeOfExam_Visible is notified because in read-only mode it depends on whether a time is
      ' set.
      RaisePropertyChanged("TimeOfExam_Visible")
      PropertyModified(Of Boolean)("TimeOfExam_IsChecked", PrevValue, True)
    End Set
  End Property

  Public ReadOnly Property TimeOfExam_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TimeOfExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' An unset time hides the field only in read-only mode.
              If Not TimeOfExam.HasValue Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TimeOfExam_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("TimeOfExam")
      If custTip = "" Then
        custTip = "Enter TimeOfExam"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' Integer property; an item with neither a model nor a lookup row reports 0.
  ''' </summary>
  <VSEditor("tblPupilExam", "Length")>
  Public Property Length As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.Length
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of Integer)("Length")
        End If
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      Dim OldLength = ItemModel.Length
      If ChangePropertyValue(Of Integer)(ItemModel.Length, value, "Length") Then RaisePropertyChanged("Length")
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Integer)("Length", OldLength, True)
    End Set
  End Property

  Public ReadOnly Property Length_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("Length", CustomLabel) Then
        CustomLabel = EnsembleViewModel.GetTextString("Length", "Length")
      End If
      Return CustomLabel
    End Get
  End Property
  Public ReadOnly Property Length_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Length")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A length of 0 compares equal to Nothing and hides the field in read-only mode.
              If Length = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          AssertOnlyIf(True, "Non specified case")
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Length_ToolTip As String
    Get
      Dim custTip As String = Me.UserDefinedToolTip("Length")
      If custTip = "" Then
        custTip = "Enter Length"
      End If
      Return custTip
    End Get
  End Property

  ''' <summary>
  ''' The attribute records a 100-character limit; the setter ignores Nothing and stores any other
  ''' string unchanged.
  ''' </summary>
  <VSEditor("tblPupilExam", "Notes", MaxLength:=100)>
  Public Property Notes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      Else
        If Not ItemModel Is Nothing Then
          Return ItemModel.Notes
        ElseIf Not LKPupilExamViewModel Is Nothing Then
          Return LKPupilExamViewModel.GetValue(Of String)("Notes")
        End If
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing leaves the notes untouched; to clear them, assign an empty string
      ' instead.
      If value Is Nothing Then Return
      Dim OldNotes = ItemModel.Notes
      If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then RaisePropertyChanged("Notes")
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of String)("Notes", OldNotes, True)
    End Set
  End Property

  Public ReadOnly Property Notes_Label As String
    Get
      Dim CustomLabel = ""
      If Not UserGetLabelDsc("Notes", CustomLabel) Then
        ' Like the other labels: the user hook first, then the text lookup with "Notes" as the
        ' fallback.
        CustomLabel = EnsembleViewModel.GetTextString("Notes", "Notes")
      End If
      Return CustomLabel
    End Get
  End Property

    ''' <summary>
    ''' Stops a debug build when Condition holds, with Message; a release build goes on.
    ''' </summary>
    Private Sub AssertOnlyIf(Condition As Boolean, Message As String)
        ' Debug.Assert fails when its argument is False, so negating Condition makes the assertion
        ' fire exactly when Condition is True.
        Debug.Assert(Not Condition, Message)
    End Sub

End Class
