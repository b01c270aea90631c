' Wraps a single pupil-exam record for data binding, exposing each stored column as a property
' with companion _Label, _ToolTip and _Visible properties, plus _Formatted or _IsChecked
' companions for some columns. Each column getter reads from ItemModel when one is attached,
' otherwise from LKPupilExamViewModel by column name, otherwise a type default. Each column setter
' writes only through ItemModel and then runs the same steps: change notifications, marking the
' model, the parent collection (when attached) and this item as modified, and reporting the old
' value to PropertyModified. Labels, tooltips, formatted text and visibility first consult an
' overridable user hook, then fall back to language strings or view-mode rules.
Imports Tortenix.Xperios.Core

Partial Public Class PupilExamViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Proxy Properties"


  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Private m_TeacherLK As List(Of LKTeacherViewModel)

  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_TeacherID_TeacherLK As LKTeacherViewModel

#End Region


  ''' <summary>
  ''' Typed view of the base class's ParentListCollection. The setters use it to flag the owning
  ''' collection as modified, and they read it only when Attached is True.
  ''' </summary>
  Public ReadOnly Property ParentCollection As PupilExamViewModelCollection
    Get
      Return Me.ParentListCollection
    End Get
  End Property


  ''' <summary>
  ''' Shadows the base ItemModelBase with the concrete PupilExamModel type so the column properties
  ''' can reach its fields directly. Both getter and setter pass straight through to the base
  ''' storage, so the two names always refer to the same model.
  ''' </summary>
  Public Shadows Property ItemModel As Xperios.Models.PupilExamModel
    Get
      Return Me.ItemModelBase
    End Get
    Set(ByVal Value As Xperios.Models.PupilExamModel)
      Me.ItemModelBase = Value
    End Set
  End Property


  ''' <summary>
  ''' Get or set the Accepted for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "Accepted")>
  Public Property Accepted As Boolean
    Get
      ' In the designer no model exists, so each getter returns a fixed placeholder before
      ' touching ItemModel.
      If Bootstrapper.IsDesignMode = True Then Return False
      ' Source order for every column getter in this class: the editable model wins, then the
      ' lookup row keyed by the column name, then a type default (False, 0 or Nothing).
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Accepted
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        ' The lookup row is queried by a string that matches the property name, so renaming the
        ' property without renaming this string breaks the fallback path silently.
        Return Me.LKPupilExamViewModel.GetValue(Of Boolean)("Accepted")
      Else
        Return False
      End If
    End Get
    Set(ByVal Value As Boolean)
      ' Writes happen only through ItemModel. When only the lookup row or nothing is attached, the
      ' assignment is dropped and no notification or modified flag is raised.
      If Me.ItemModel IsNot Nothing Then
        ' Captured before the change so PropertyModified can be told the previous value.
        Dim OriginalValue As Boolean = Me.ItemModel.Accepted
        ' Notifications go out only when ChangePropertyValue returns True, so binding targets are
        ' not refreshed when it reports no change.
        If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.Accepted, Value, "Accepted") = True Then
          RaisePropertyChanged("Accepted")
        End If
        ' These steps sit outside the If, so even assigning the value already held marks the
        ' model, the item and, when attached, the parent collection as modified.
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' Reports the column name with its pre-change value. Every column setter follows this same
        ' sequence, so a new column should copy it in full, including the extra notifications for
        ' dependent properties.
        Me.PropertyModified(Of Boolean)("Accepted", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Accepted_Label As String
    Get
      Dim DscValue As String = ""
      ' UserGetLabelDsc fills DscValue and returns True when a custom label applies. Otherwise the
      ' language lookup is keyed by the property name, with the English text as fallback.
      If UserGetLabelDsc("Accepted", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("Accepted", "Accepted")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property Accepted_Visible As Boolean
    Get
      ' A Hide or Show answer from UserCodeCheckVisibility overrides everything. Only Notspecified
      ' falls through to the view-mode rules, and any other enum value hides the field.
      Select Case UserCodeCheckVisibility("Accepted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Accepted is shown in every view mode. Most columns below hide themselves in View mode
          ' when their value is zero or blank.
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Accepted_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("Accepted")
      ' An empty string from UserDefinedToolTip means no custom tooltip, so the language lookup
      ' uses the key "<Column>_ToolTip" with an English default.
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("Accepted_ToolTip", "Enter Accepted")
      Return DevTT
    End Get
  End Property

  Public ReadOnly Property AccompanistFee_Formatted As String
    Get
      Dim DscValue As String = ""
      ' No format provider is passed, so {0:c} uses the current thread culture. For example, 12.5
      ' shows with that culture's currency symbol and number of decimals.
      If UserGetFormattedValue("AccompanistFee", DscValue) = False Then
        DscValue = String.Format("{0:c}", AccompanistFee)
      End If
      Return DscValue
    End Get
  End Property

  ''' <summary>
  ''' Get or set the AccompanistFee for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "AccompanistFee")>
  Public Property AccompanistFee As Decimal
    Get
      ' Design-time placeholder, so currency layouts show a non-zero amount.
      If Bootstrapper.IsDesignMode = True Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.AccompanistFee
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Decimal)("AccompanistFee")
      Else
        Return 0D
      End If
    End Get
    Set(ByVal Value As Decimal)
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As Decimal = Me.ItemModel.AccompanistFee
        If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.AccompanistFee, Value, "AccompanistFee") = True Then
          RaisePropertyChanged("AccompanistFee")
          ' AccompanistFee_Formatted is derived from AccompanistFee, so it must be re-announced
          ' whenever the fee changes or bound text goes stale.
          RaisePropertyChanged("AccompanistFee_Formatted")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' Each Decimal column's setter also raises its _Formatted companion. The Integer, Boolean
        ' and String columns have no such companion.
        Me.PropertyModified(Of Decimal)("AccompanistFee", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AccompanistFee_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("AccompanistFee", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("AccompanistFee", "Accompanist Fee")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property AccompanistFee_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AccompanistFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' In View mode a zero fee is treated as absent: 0 hides the field, while 12.50 or a
              ' negative amount shows it. This setter does not raise AccompanistFee_Visible, so
              ' bindings see the new visibility only when they re-read it.
              If Me.AccompanistFee = 0 Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AccompanistFee_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("AccompanistFee")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("AccompanistFee_ToolTip", "Enter Accompanist Fee")
      Return DevTT
    End Get
  End Property

  Public ReadOnly Property DateOfExam_Formatted As String
    Get
      Dim DscValue As String = ""
      ' Custom formatting wins. Otherwise a missing date leaves DscValue as the empty string
      ' instead of formatting Nothing.
      If UserGetFormattedValue("DateOfExam", DscValue) = False Then
        If Me.DateOfExam Is Nothing Then
        Else
          ' Uses CurrentUICulture rather than CurrentCulture, so the abbreviated month name
          ' follows the UI language. The pattern gives a two-digit day, a short month name and a
          ' two-digit year, joined by hyphens.
          DscValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateOfExam)
        End If
      End If
      Return DscValue
    End Get
  End Property

  ''' <summary>
  ''' Get or set the DateOfExam for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "DateOfExam")>
  Public Property DateOfExam As Date?
    Get
      ' CDate parses this text with the current culture; it only feeds the designer preview.
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
      If Me.ItemModel IsNot Nothing Then
        ' An empty nullable value on the model yields Nothing, so callers must check HasValue
        ' before using the date.
        If Me.ItemModel.DateOfExam.HasValue = True Then
          Return Me.ItemModel.DateOfExam
        Else
          Return Nothing
        End If
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Date?)("DateOfExam")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Date?)
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As Date? = Me.ItemModel.DateOfExam
        ' The whole nullable value, including Nothing, is passed to ChangePropertyValue. Clearing
        ' the date therefore goes through the same notify-and-mark path as setting it.
        If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.DateOfExam, Value, "DateOfExam") = True Then
          RaisePropertyChanged("DateOfExam")
          RaisePropertyChanged("DateOfExam_Formatted")
          ' DateOfExam is the only column here whose setter also announces its _Visible companion,
          ' because in View mode its visibility flips between Nothing and a date.
          RaisePropertyChanged("DateOfExam_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of Date?)("DateOfExam", OriginalValue, True)
      End If
    End Set
  End Property


  Public ReadOnly Property DateOfExam_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("DateOfExam", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("DateOfExam", "Date Of Exam")
      Return DscValue
    End Get
  End Property

  Public Property DateOfExam_IsChecked As Boolean
    Get
      ' Derived from DateOfExam for a check box paired with the date: checked means a date is
      ' present.
      Return Me.DateOfExam.HasValue
    End Get
    Set(value As Boolean)
      ' Recorded before DateOfExam changes so PropertyModified gets the former checked state.
      Dim OriginalValue As Boolean = Me.DateOfExam.HasValue
      If value = True Then
        ' Checking always stamps today's date with the time stripped, replacing any date already
        ' held. Because this goes through the DateOfExam setter, that setter updates the model and
        ' modified flags, and it changes nothing without an ItemModel.
        Me.DateOfExam = DateTime.Now.Date
      Else
        Me.DateOfExam = Nothing
      End If
      ' DateOfExam's setter does not announce this derived property, so it is raised here
      ' explicitly.
      Me.RaisePropertyChanged("DateOfExam_IsChecked")
      Me.RaisePropertyChanged("DateOfExam_Visible")
      ' Logged under its own name in addition to the DateOfExam entry the setter call above
      ' produces, so one toggle can yield two PropertyModified calls.
      Me.PropertyModified(Of Boolean)("DateOfExam_IsChecked", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property DateOfExam_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateOfExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' Nothing hides the date in View mode; any date shows it.
              If Me.DateOfExam Is Nothing Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateOfExam_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("DateOfExam")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("DateOfExam_ToolTip", "Enter Date Of Exam")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the ExamBoard for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "ExamBoard")>
  Public Property ExamBoard As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ExamBoard
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Guid)("ExamBoard")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Guid)
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As Guid = Me.ItemModel.ExamBoard
        If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamBoard, Value, "ExamBoard") = True Then
          RaisePropertyChanged("ExamBoard")
          ' Also announces the lookup-selection property, so a bound board picker re-reads its
          ' selected entry after the key changes.
          RaisePropertyChanged("ExamBoard_ExamBoardLK")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of Guid)("ExamBoard", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ExamBoard_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("ExamBoard", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("ExamBoard")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the ExamCode for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "ExamCode", MaxLength:=50)>
  Public Property ExamCode As String
    Get
      ' String placeholders in the designer echo the column name.
      If Bootstrapper.IsDesignMode = True Then Return "(ExamCode Value)"
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ExamCode
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of String)("ExamCode")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As String)
      ' A Nothing assignment is ignored outright. Through this property, a string column can be
      ' cleared only to an empty string, never back to Nothing.
      If Value Is Nothing Then Exit Property
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As String = Me.ItemModel.ExamCode
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.ExamCode, Value, "ExamCode") = True Then
          RaisePropertyChanged("ExamCode")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of String)("ExamCode", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ExamCode_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("ExamCode", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("ExamCode", "Exam Code")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property ExamCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' VB's = treats Nothing and "" as equal, so in View mode a code that is either
              ' missing or empty hides the field.
              If Me.ExamCode = "" Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamCode_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("ExamCode")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("ExamCode_ToolTip", "Enter Exam Code")
      Return DevTT
    End Get
  End Property

  Public ReadOnly Property ExamFee_Formatted As String
    Get
      Dim DscValue As String = ""
      If UserGetFormattedValue("ExamFee", DscValue) = False Then
        ' Same current-culture currency formatting as AccompanistFee_Formatted; the ExamFee setter
        ' refreshes it.
        DscValue = String.Format("{0:c}", ExamFee)
      End If
      Return DscValue
    End Get
  End Property

  ''' <summary>
  ''' Get or set the ExamFee for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "ExamFee")>
  Public Property ExamFee As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ExamFee
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Decimal)("ExamFee")
      Else
        Return 0D
      End If
    End Get
    Set(ByVal Value As Decimal)
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As Decimal = Me.ItemModel.ExamFee
        If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.ExamFee, Value, "ExamFee") = True Then
          RaisePropertyChanged("ExamFee")
          RaisePropertyChanged("ExamFee_Formatted")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of Decimal)("ExamFee", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ExamFee_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("ExamFee", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("ExamFee", "Exam Fee")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property ExamFee_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' Zero counts as no fee in View mode, so a free exam hides this field there, while
              ' Insert and Edit still show it for entry.
              If Me.ExamFee = 0 Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamFee_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("ExamFee")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("ExamFee_ToolTip", "Enter Exam Fee")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the Grade for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "Grade", MaxLength:=2)>
  Public Property Grade As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Grade Value)"
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Grade
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of String)("Grade")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As String)
      ' Same Nothing guard as the other string columns. The MaxLength given in the attribute is
      ' not checked in this setter.
      If Value Is Nothing Then Exit Property
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As String = Me.ItemModel.Grade
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.Grade, Value, "Grade") = True Then
          RaisePropertyChanged("Grade")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of String)("Grade", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Grade_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("Grade", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("Grade", "Grade")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property Grade_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Grade")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' An ungraded exam, with a Grade of Nothing or "", is hidden when viewing.
              If Me.Grade = "" Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Grade_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("Grade")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("Grade_ToolTip", "Enter Grade")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the LastLetter for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "LastLetter")>
  Public Property LastLetter As Integer
    Get
      ' A design placeholder of 1 for Integer columns keeps numeric cells non-empty in previews.
      If Bootstrapper.IsDesignMode = True Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.LastLetter
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Integer)("LastLetter")
      Else
        Return 0
      End If
    End Get
    Set(ByVal Value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As Integer = Me.ItemModel.LastLetter
        If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.LastLetter, Value, "LastLetter") = True Then
          RaisePropertyChanged("LastLetter")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of Integer)("LastLetter", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LastLetter_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("LastLetter", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("LastLetter", "Last Letter")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property LastLetter_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastLetter")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' A LastLetter of 0 hides the field in View mode; any other value, including a
              ' negative one, shows it.
              If Me.LastLetter = 0 Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastLetter_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("LastLetter")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("LastLetter_ToolTip", "Enter Last Letter")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the Length for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "Length")>
  Public Property Length As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Length
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of Integer)("Length")
      Else
        Return 0
      End If
    End Get
    Set(ByVal Value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As Integer = Me.ItemModel.Length
        If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.Length, Value, "Length") = True Then
          RaisePropertyChanged("Length")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of Integer)("Length", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Length_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("Length", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("Length", "Length")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property Length_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Length")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' A Length of 0 counts as unset for View-mode visibility, exactly as for LastLetter.
              If Me.Length = 0 Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Length_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("Length")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("Length_ToolTip", "Enter Length")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the LevelAchieved for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "LevelAchieved", MaxLength:=20)>
  Public Property LevelAchieved As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(LevelAchieved Value)"
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.LevelAchieved
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of String)("LevelAchieved")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As String)
      ' Nothing is ignored, but an empty string still passes this guard and is handed to
      ' ChangePropertyValue.
      If Value Is Nothing Then Exit Property
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As String = Me.ItemModel.LevelAchieved
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.LevelAchieved, Value, "LevelAchieved") = True Then
          RaisePropertyChanged("LevelAchieved")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of String)("LevelAchieved", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LevelAchieved_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("LevelAchieved", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("LevelAchieved", "Level Achieved")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property LevelAchieved_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LevelAchieved")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' A blank or missing level hides in View mode, because VB compares Nothing as equal
              ' to the empty string.
              If Me.LevelAchieved = "" Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LevelAchieved_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("LevelAchieved")
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("LevelAchieved_ToolTip", "Enter Level Achieved")
      Return DevTT
    End Get
  End Property

  ''' <summary>
  ''' Get or set the Notes for PupilExam
  ''' </summary>
  <VSEditor("tblPupilExam", "Notes", MaxLength:=100)>
  Public Property Notes As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Notes
      ElseIf Me.LKPupilExamViewModel IsNot Nothing Then
        Return Me.LKPupilExamViewModel.GetValue(Of String)("Notes")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As String)
      ' Same Nothing guard as the other string columns; clearing the notes requires assigning "".
      If Value Is Nothing Then Exit Property
      If Me.ItemModel IsNot Nothing Then
        Dim OriginalValue As String = Me.ItemModel.Notes
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.Notes, Value, "Notes") = True Then
          RaisePropertyChanged("Notes")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified(Of String)("Notes", OriginalValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Notes_Label As String
    Get
      Dim DscValue As String = ""
      If UserGetLabelDsc("Notes", DscValue) = False Then DscValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return DscValue
    End Get
  End Property

  Public ReadOnly Property Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' Empty notes are hidden only in View mode; Insert, Edit and any other mode always
              ' show the field.
              If Me.Notes = "" Then Return False Else Return True
            Case ViewModeEnum.Insert
              Return True
            Case ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Notes_ToolTip As String
    Get
      Dim DevTT As String = UserDefinedToolTip("Notes")
      ' If no translation is found, the English text given here is used.
      If DevTT = "" Then DevTT = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
      Return DevTT
    End Get
  End Property


End Class
