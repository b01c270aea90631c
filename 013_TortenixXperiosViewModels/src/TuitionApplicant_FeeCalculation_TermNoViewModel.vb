' Wraps one TuitionApplicant_FeeCalculation_TermNoModel row for data binding, exposing each mapped
' column as a property that reads and writes through ItemModel and raises change notifications.
' Each column also has _Label, _Visible and _ToolTip companions, and each date column a _Formatted
' one. These ask the user-level hooks (UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip, UserGetFormattedValue) first, then fall back to language strings, ViewMode
' rules or a fixed date pattern. The constructor links the instance to its parent collection, can
' register it in that collection's VmList, and then runs InitialiseViewModel. Until an ItemModel
' is assigned, getters return type defaults and setters do nothing.
Imports System.Threading
Imports Tortenix.Xperios.Core

''' <summary>
''' One row of a TuitionApplicant_FeeCalculation_TermNoViewModelCollection; it holds no field values
''' of its own, and every data property is a pass-through to the typed ItemModel.
''' </summary>
Public Class TuitionApplicant_FeeCalculation_TermNoViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Attach only decides membership in VmList; a detached instance, such as one made for a lookup,
  ''' still keeps its parent reference. ItemTypeDsc is assigned before InitialiseViewModel, so it is
  ''' already set when initialisation runs, including any subclass override.
  ''' </summary>
  Public Sub New(ParentCollection As TuitionApplicant_FeeCalculation_TermNoViewModelCollection, Attach As Boolean)
    MyBase.New()

    ' In design mode the parent link and the registration are both skipped, but ItemTypeDsc and
    ' InitialiseViewModel still run.
    If Not IsDesignMode Then
      ' This must come before the Add below, because Me.ParentCollection reads
      ' ParentListCollection back; if Attach is True, ParentCollection must not be Nothing, or the
      ' VmList access fails.
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then ' We create viewmodels for various reasons, including lookups, if Attached = True we add this viewmodel to the Parent Collection, otherwise we don't.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' If we check for a specific type in any Views - we need to set this value.
    ItemTypeDsc = "TuitionApplicant_FeeCalculation_TermNos"
    ' Initialise the View Model - Set Properties to Defaults and allow for overrides in Sub Classes.
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Overloads hides the base member by name and gives a typed view of ParentListCollection;
  ''' DirectCast throws InvalidCastException if the base holds a collection of another type, and
  ''' passes Nothing through.
  ''' </summary>
  Public Overloads ReadOnly Property ParentCollection As TuitionApplicant_FeeCalculation_TermNoViewModelCollection
    Get
      Return DirectCast(ParentListCollection, TuitionApplicant_FeeCalculation_TermNoViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase, which is where the value is actually stored; the getter's
  ''' DirectCast throws if a different model type was stored there, and returns Nothing when none is
  ''' set.
  ''' </summary>
  Public Overloads Property ItemModel As Models.TuitionApplicant_FeeCalculation_TermNoModel
    Get
      Return DirectCast(ItemModelBase, Models.TuitionApplicant_FeeCalculation_TermNoModel)
    End Get
    Set(value As Models.TuitionApplicant_FeeCalculation_TermNoModel)
      ItemModelBase = value
    End Set
  End Property
#Region "DataMapped Properties "
  ''' <summary>
  ''' Each data property follows one pattern: a design-time placeholder, the model value when a
  ''' model exists, otherwise the type's default; the setter writes through to the model and
  ''' notifies only on an actual change.
  ''' </summary>
  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public Property AcademicYearNo As Integer
    Get
      ' Designers get a fixed sample value so bound views render without a model.
      If IsDesignMode() Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearNo
      End If
      ' For an Integer, Return Nothing yields 0, so "no model" and "year 0" look the same to
      ' callers and to AcademicYearNo_Visible.
      Return Nothing
    End Get
    Set(value As Integer)
      ' With no ItemModel the assignment is dropped silently, and no notification is raised.
      If ItemModel IsNot Nothing Then
        With ItemModel
          ' ChangePropertyValue reports whether the value really changed; RaisePropertyChanged
          ' runs only then, so assigning the same number twice raises no event.
          If ChangePropertyValue(Of Integer)(.AcademicYearNo, value, "AcademicYearNo") Then
            RaisePropertyChanged("AcademicYearNo")
          End If
        End With
      End If
    End Set
  End Property
  ''' <summary>
  ''' UserGetLabelDsc fills the ByRef local and returns True when a user-defined label exists;
  ''' otherwise the language lookup by key "AcademicYearNo" is used, with the English text as its
  ''' fallback.
  ''' </summary>
  Public ReadOnly Property AcademicYearNo_Label As String
    Get
      Dim _AcademicYearNo_Label As String = ""
      If Not UserGetLabelDsc("AcademicYearNo", _AcademicYearNo_Label) Then
        Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      Else
        Return _AcademicYearNo_Label
      End If
    End Get
  End Property
  ''' <summary>
  ''' Precedence: an explicit Hide or Show from UserCodeCheckVisibility wins; only Notspecified
  ''' falls through to the ViewMode rule.
  ''' </summary>
  Public ReadOnly Property AcademicYearNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only in View mode are empty values hidden; in any other mode the field always shows so
          ' it can be filled in.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Comparing an Integer with Nothing tests for 0, so a zero year is hidden in View
              ' mode and shown otherwise.
              If AcademicYearNo = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      ' Reached only if UserCodeCheckVisibility returns a value other than the three handled,
      ' which then hides the field.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' UserDefinedToolTip is consulted first; when it yields nothing, the localized "Enter …" prompt
  ''' is returned instead.
  ''' </summary>
  Public ReadOnly Property AcademicYearNo_ToolTip As String
    Get
      Dim _AcademicYearNo_ToolTip As String = UserDefinedToolTip("AcademicYearNo")
      If _AcademicYearNo_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No") Else Return _AcademicYearNo_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Non-nullable Guid, so the getter can never report "no value", only the default Guid when no
  ''' model is attached.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
  Public Property AcademicYearTerm As Guid
    Get
      If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearTerm
      End If
      ' Return Nothing here produces the default Guid, not a null reference.
      Return Nothing
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of Guid)(.AcademicYearTerm, value, "AcademicYearTerm") Then
            RaisePropertyChanged("AcademicYearTerm")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property AcademicYearTerm_Label As String
    Get
      Dim _AcademicYearTerm_Label As String = ""
      If Not UserGetLabelDsc("AcademicYearTerm", _AcademicYearTerm_Label) Then
        Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
      Else
        Return _AcademicYearTerm_Label
      End If
    End Get
  End Property
  ''' <summary>
  ''' Unlike the other fields, this one has no View-mode emptiness check, so with Notspecified it is
  ''' always shown, whatever the Guid value.
  ''' </summary>
  Public ReadOnly Property AcademicYearTerm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearTerm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AcademicYearTerm_ToolTip As String
    Get
      Dim _AcademicYearTerm_ToolTip As String = UserDefinedToolTip("AcademicYearTerm")
      If _AcademicYearTerm_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term") Else Return _AcademicYearTerm_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' MaxLength in the attribute is metadata only; this setter does not check or trim the length of
  ''' the string.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
  Public Property AcademicYearTermDsc As String
    Get
      If IsDesignMode() Then Return "(AcademicYearTermDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearTermDsc
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored, so binding a null cannot clear the description; an empty
      ' string does go through to the model.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          With ItemModel
            If ChangePropertyValue(Of String)(.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
              RaisePropertyChanged("AcademicYearTermDsc")
            End If
          End With
        End If
      End If
    End Set
  End Property
  Public ReadOnly Property AcademicYearTermDsc_Label As String
    Get
      Dim _AcademicYearTermDsc_Label As String = ""
      If Not UserGetLabelDsc("AcademicYearTermDsc", _AcademicYearTermDsc_Label) Then
        ' The fallback text is the same as AcademicYearTerm_Label's, but the language key differs,
        ' so the two labels can be translated separately.
        Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
      Else
        Return _AcademicYearTermDsc_Label
      End If
    End Get
  End Property
  Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' VB string equality treats Nothing and an empty string alike, so either one hides
              ' the description in View mode.
              If AcademicYearTermDsc = "" Then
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
  Public ReadOnly Property AcademicYearTermDsc_ToolTip As String
    Get
      Dim _AcademicYearTermDsc_ToolTip As String = UserDefinedToolTip("AcademicYearTermDsc")
      If _AcademicYearTermDsc_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc_ToolTip", "Enter Academic Year Term") Else Return _AcademicYearTermDsc_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Returns the user hook's text when UserGetFormattedValue handles the field; otherwise it
  ''' formats the date, or returns an empty string when the date is null.
  ''' </summary>
  Public ReadOnly Property BreakFromDate_Formatted As String
    Get
      Dim _BreakFromDate_Formatted As String = ""
      If Not UserGetFormattedValue("BreakFromDate", _BreakFromDate_Formatted) Then
        If BreakFromDate.HasValue Then
          ' The pattern gives a two-digit day, the month abbreviation taken from the current UI
          ' culture, and a two-digit year; the nullable is boxed as its underlying DateTime, so
          ' the custom format applies.
          Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate)
        End If
      Else
        Return _BreakFromDate_Formatted
      End If
      Return _BreakFromDate_Formatted
    End Get
  End Property
  ''' <summary>
  ''' Nullable date: the getter hands back the model value only when HasValue, and otherwise returns
  ''' Nothing, so callers must test HasValue.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
  Public Property BreakFromDate As DateTime?
    Get
      If IsDesignMode() Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.BreakFromDate.HasValue Then
          Return ItemModel.BreakFromDate
        End If
      End If
      Return Nothing
    End Get
    Set(value As DateTime?)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of DateTime?)(.BreakFromDate, value, "BreakFromDate") Then
            RaisePropertyChanged("BreakFromDate")
            ' The _Formatted companion is derived from this value, so it is notified too;
            ' otherwise the displayed text would stay stale after an edit.
            RaisePropertyChanged("BreakFromDate_Formatted")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property BreakFromDate_Label As String
    Get
      Dim _BreakFromDate_Label As String = ""
      If Not UserGetLabelDsc("BreakFromDate", _BreakFromDate_Label) Then
        Return XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
      Else
        Return _BreakFromDate_Label
      End If
    End Get
  End Property
  Public ReadOnly Property BreakFromDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BreakFromDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' For a nullable date, "empty" means no value at all, unlike FromDate and ToDate,
              ' which compare against DateTime.MinValue.
              If Not BreakFromDate.HasValue Then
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
  Public ReadOnly Property BreakFromDate_ToolTip As String
    Get
      Dim _BreakFromDate_ToolTip As String = UserDefinedToolTip("BreakFromDate")
      If _BreakFromDate_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("BreakFromDate_ToolTip", "Enter Break From Date") Else Return _BreakFromDate_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Same rules as BreakFromDate_Formatted: hook first, then the fixed pattern, then an empty
  ''' string for a null date.
  ''' </summary>
  Public ReadOnly Property BreakToDate_Formatted As String
    Get
      Dim _BreakToDate_Formatted As String = ""
      If Not UserGetFormattedValue("BreakToDate", _BreakToDate_Formatted) Then
        If BreakToDate.HasValue Then
          Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate)
        End If
      Else
        Return _BreakToDate_Formatted
      End If
      Return _BreakToDate_Formatted
    End Get
  End Property
  <VSEditor("tblAcademicYearTerm", "BreakToDate")>
  Public Property BreakToDate As DateTime?
    Get
      If IsDesignMode() Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.BreakToDate.HasValue Then
          Return ItemModel.BreakToDate
        End If
      End If
      Return Nothing
    End Get
    Set(value As DateTime?)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of DateTime?)(.BreakToDate, value, "BreakToDate") Then
            RaisePropertyChanged("BreakToDate")
            RaisePropertyChanged("BreakToDate_Formatted")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property BreakToDate_Label As String
    Get
      Dim _BreakToDate_Label As String = ""
      If Not UserGetLabelDsc("BreakToDate", _BreakToDate_Label) Then
        Return XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
      Else
        Return _BreakToDate_Label
      End If
    End Get
  End Property
  Public ReadOnly Property BreakToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BreakToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If Not BreakToDate.HasValue Then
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
  Public ReadOnly Property BreakToDate_ToolTip As String
    Get
      Dim _BreakToDate_ToolTip As String = UserDefinedToolTip("BreakToDate")
      If _BreakToDate_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("BreakToDate_ToolTip", "Enter Break To Date") Else Return _BreakToDate_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Nullable Guid, so unlike AcademicYearTerm it can report "no debtor"; only that HasValue test
  ''' decides visibility in View mode.
  ''' </summary>
  <VSEditor("", "Debtor")>
  Public Property Debtor As Guid?
    Get
      If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Debtor.HasValue Then
          Return ItemModel.Debtor
        End If
      End If
      Return Nothing
    End Get
    Set(value As Guid?)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of Guid?)(.Debtor, value, "Debtor") Then
            RaisePropertyChanged("Debtor")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim _Debtor_Label As String = ""
      If Not UserGetLabelDsc("Debtor", _Debtor_Label) Then
        Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      Else
        Return _Debtor_Label
      End If
    End Get
  End Property
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Any non-null Guid counts as present here; the Guid's value itself is not
              ' inspected.
              If Not Debtor.HasValue Then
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
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim _Debtor_ToolTip As String = UserDefinedToolTip("Debtor")
      If _Debtor_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor") Else Return _Debtor_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Byte limits the value to 0–255; a larger number bound from a view fails conversion before this
  ''' setter runs.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
  Public Property DefaultSessions As Byte
    Get
      If IsDesignMode() Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.DefaultSessions
      End If
      Return Nothing
    End Get
    Set(value As Byte)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of Byte)(.DefaultSessions, value, "DefaultSessions") Then
            RaisePropertyChanged("DefaultSessions")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property DefaultSessions_Label As String
    Get
      Dim _DefaultSessions_Label As String = ""
      If Not UserGetLabelDsc("DefaultSessions", _DefaultSessions_Label) Then
        Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
      Else
        Return _DefaultSessions_Label
      End If
    End Get
  End Property
  Public ReadOnly Property DefaultSessions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DefaultSessions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' As with TermNo, there is no View-mode emptiness check, so with Notspecified a 0
            ' value is still shown.
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DefaultSessions_ToolTip As String
    Get
      Dim _DefaultSessions_ToolTip As String = UserDefinedToolTip("DefaultSessions")
      If _DefaultSessions_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("DefaultSessions_ToolTip", "Enter Default Sessions") Else Return _DefaultSessions_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' FromDate is non-nullable, so there is no HasValue branch: without a model the default DateTime
  ''' is formatted and shown rather than an empty string.
  ''' </summary>
  Public ReadOnly Property FromDate_Formatted As String
    Get
      Dim _FromDate_Formatted As String = ""
      If Not UserGetFormattedValue("FromDate", _FromDate_Formatted) Then
        ' The same day-month abbreviation-two-digit-year pattern as the break dates, localized
        ' through CurrentUICulture.
        Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
      Else
        Return _FromDate_Formatted
      End If
    End Get
  End Property
  <VSEditor("tblAcademicYearTerm", "FromDate")>
  Public Property FromDate As DateTime
    Get
      If IsDesignMode() Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.FromDate
      End If
      ' For a DateTime, Return Nothing yields DateTime.MinValue, which is the value
      ' FromDate_Visible treats as empty.
      Return Nothing
    End Get
    Set(value As DateTime)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of DateTime)(.FromDate, value, "FromDate") Then
            RaisePropertyChanged("FromDate")
            ' FromDate_Formatted depends on this value, so both names are raised together to keep
            ' bound text in step.
            RaisePropertyChanged("FromDate_Formatted")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property FromDate_Label As String
    Get
      Dim _FromDate_Label As String = ""
      If Not UserGetLabelDsc("FromDate", _FromDate_Label) Then
        Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
      Else
        Return _FromDate_Label
      End If
    End Get
  End Property
  Public ReadOnly Property FromDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FromDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' DateTime compared with Nothing means a comparison with DateTime.MinValue; an unset
              ' or model-less date is hidden in View mode.
              If FromDate = Nothing Then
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
  Public ReadOnly Property FromDate_ToolTip As String
    Get
      Dim _FromDate_ToolTip As String = UserDefinedToolTip("FromDate")
      If _FromDate_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date") Else Return _FromDate_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' The bare Return Nothing below gives 0, and in View mode a 0 count is hidden by
  ''' NoOfSessions_Visible.
  ''' </summary>
  <VSEditor("", "NoOfSessions")>
  Public Property NoOfSessions As Integer
    Get
      If IsDesignMode() Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.NoOfSessions
      End If
      Return Nothing
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of Integer)(.NoOfSessions, value, "NoOfSessions") Then
            RaisePropertyChanged("NoOfSessions")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property NoOfSessions_Label As String
    Get
      Dim _NoOfSessions_Label As String = ""
      If Not UserGetLabelDsc("NoOfSessions", _NoOfSessions_Label) Then
        Return XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
      Else
        Return _NoOfSessions_Label
      End If
    End Get
  End Property
  Public ReadOnly Property NoOfSessions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("NoOfSessions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Integer compared with Nothing tests for 0, so a zero session count is treated as
              ' empty in View mode.
              If NoOfSessions = Nothing Then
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
  Public ReadOnly Property NoOfSessions_ToolTip As String
    Get
      Dim _NoOfSessions_ToolTip As String = UserDefinedToolTip("NoOfSessions")
      If _NoOfSessions_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("NoOfSessions_ToolTip", "Enter No Of Sessions") Else Return _NoOfSessions_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Byte term number in the range 0–255; with no model the getter returns 0, not Nothing.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermNo")>
  Public Property TermNo As Byte
    Get
      If IsDesignMode() Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.TermNo
      End If
      Return Nothing
    End Get
    Set(value As Byte)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of Byte)(.TermNo, value, "TermNo") Then
            RaisePropertyChanged("TermNo")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property TermNo_Label As String
    Get
      Dim _TermNo_Label As String = ""
      If Not UserGetLabelDsc("TermNo", _TermNo_Label) Then
        Return XperiosLanguage.GetLanguageString("TermNo", "Term No")
      Else
        Return _TermNo_Label
      End If
    End Get
  End Property
  Public ReadOnly Property TermNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' With no emptiness rule, the term number shows in every ViewMode unless a user hook
            ' hides it.
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TermNo_ToolTip As String
    Get
      Dim _TermNo_ToolTip As String = UserDefinedToolTip("TermNo")
      If _TermNo_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("TermNo_ToolTip", "Enter Term No") Else Return _TermNo_ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Mirrors FromDate_Formatted: no null branch, so the default DateTime is formatted when no model
  ''' is attached.
  ''' </summary>
  Public ReadOnly Property ToDate_Formatted As String
    Get
      Dim _ToDate_Formatted As String = ""
      If Not UserGetFormattedValue("ToDate", _ToDate_Formatted) Then
        Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
      Else
        Return _ToDate_Formatted
      End If
    End Get
  End Property
  <VSEditor("tblAcademicYearTerm", "ToDate")>
  Public Property ToDate As DateTime
    Get
      If IsDesignMode() Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.ToDate
      End If
      Return Nothing
    End Get
    Set(value As DateTime)
      If ItemModel IsNot Nothing Then
        With ItemModel
          If ChangePropertyValue(Of DateTime)(.ToDate, value, "ToDate") Then
            RaisePropertyChanged("ToDate")
            RaisePropertyChanged("ToDate_Formatted")
          End If
        End With
      End If
    End Set
  End Property
  Public ReadOnly Property ToDate_Label As String
    Get
      Dim _ToDate_Label As String = ""
      If Not UserGetLabelDsc("ToDate", _ToDate_Label) Then
        Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
      Else
        Return _ToDate_Label
      End If
    End Get
  End Property
  Public ReadOnly Property ToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' As with FromDate, only DateTime.MinValue counts as empty; any real end date keeps
              ' the field visible in View mode.
              If ToDate = Nothing Then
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
  Public ReadOnly Property ToDate_ToolTip As String
    Get
      Dim _ToDate_ToolTip As String = UserDefinedToolTip("ToDate")
      If _ToDate_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date") Else Return _ToDate_ToolTip
    End Get
  End Property


#End Region
End Class
