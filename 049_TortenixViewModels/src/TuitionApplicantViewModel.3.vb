' Exposes one tuition applicant record to the UI as bindable properties, each read from ItemModel
' when it is set, otherwise from LKTuitionApplicantViewModel by field name, and returning fixed
' placeholders in design mode. Every field comes with companion _Label, _ToolTip and _Visible
' properties, and some also have _Formatted or _IsChecked. These first consult a user hook
' (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility, UserGetFormattedValue) and fall
' back to built-in defaults. Setters write through ChangePropertyValue, raise notifications for
' the field and any property derived from it, and then flag the model, the parent collection (when
' attached) and this view model as modified before calling PropertyModified. The two XML fields
' are loaded lazily on first read. The constructor wires the parent collection before initialising
' tabs and the toolbar.
Imports PDP = Tortenix.DataProxy
Imports RDP = Zendevio.DataProxy
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.Core
Imports Zendevio.Models
Imports System.Linq

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Checkbox view of an optional lookup, where checked means a form id is present. Unchecking
  ''' clears the id through the AdditionalInformationForm setter. Checking picks the first entry of
  ''' AvailableTortenixFormLK, and when that list is empty it only shows a message and leaves the id
  ''' empty, so a binding that re-reads this getter after the notification below sees False again.
  ''' </summary>
  Public Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = AdditionalInformationForm.HasValue
      If Not value Then
        AdditionalInformationForm = Nothing
      Else
        If AvailableTortenixFormLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      ' Visibility depends on whether a value is present in View mode, so it has to be
      ' re-evaluated whenever the checked state flips.
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The user hook decides first. Under Standard, the field is hidden only in View mode when no
  ''' form id is set, and it is shown in every other mode. Any enum value not listed falls to Case
  ''' Else and hides the field.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not AdditionalInformationForm.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The user-defined tooltip wins when non-empty. In VB, comparing a Nothing string with "" is
  ''' True, so a hook that returns Nothing also falls back to the default text.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("AdditionalInformationForm")
      If result = "" Then result = "Enter AdditionalInformationForm"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A user hook may supply the display text. Otherwise the raw XML goes through
  ''' CoreFunctions.FormatXMLContent, so reading this property also triggers the lazy load in the
  ''' AdditionalInformationXML getter.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("AdditionalInformationXML", result) Then result = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      Return result
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "AdditionalInformationXML", MaxLength:=10000)>
  Public Property AdditionalInformationXML As String
    Get
      ' The designer gets a readable placeholder instead of touching ItemModel or the data layer.
      If Bootstrapper.isDesignMode Then
        Return "(AdditionalInformationXML Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' Lazy load of the XML column. It is skipped for Added records, which have nothing
          ' stored to fetch, and skipped once the value has been read. The _Reading check stops a
          ' read already under way from starting another one if this getter is hit again during
          ' it.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.AdditionalInformationXML_Read AndAlso Not ItemModel.AdditionalInformationXML_Reading Then ReadAdditionalInformationXML()
          Return ItemModel.AdditionalInformationXML
        Else
          ' Without an ItemModel the value comes from the lookup view model keyed by the field
          ' name. Returns Nothing when neither source exists.
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, so this setter cannot null the column, although
      ' an empty string is accepted. The body dereferences ItemModel unguarded, so it requires an
      ' ItemModel to be present.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.AdditionalInformationXML
        ' Notifications for the value and its _Formatted view are raised only when
        ' ChangePropertyValue reports a change, because the formatted text is derived from this
        ' value.
        If ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
          RaisePropertyChanged("AdditionalInformationXML")
          RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If
        ' This flag and the modified flags below are set on every non-Nothing assignment, whether
        ' or not the value actually changed.
        ItemModel.AdditionalInformationXML_Modified = True
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only for attached instances, which matches the
        ' constructor adding only those to its vmList.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("AdditionalInformationXML", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationXML_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AdditionalInformationXML", result) Then result = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
      Return result
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, comparing with "" treats Nothing as empty, so both a missing and a blank XML
            ' hide the field in View mode. Evaluating this also runs the getter's lazy load.
            If AdditionalInformationXML = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("AdditionalInformationXML")
      If result = "" Then result = "Enter AdditionalInformationXML"
      Return result
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "HireInformationForm")>
  Public Property HireInformationForm As Guid?
    Get
      Dim result As Guid?
      ' Design mode yields a fixed placeholder value so the designer has something to bind.
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' The HasValue branch copies the model value as is and the else branch yields Nothing,
          ' so the result always matches ItemModel.HireInformationForm.
          If ItemModel.HireInformationForm.HasValue Then
            result = ItemModel.HireInformationForm
          Else
            result = Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            result = LKTuitionApplicantViewModel.GetValue(Of Guid?)("HireInformationForm")
          Else
            result = Nothing
          End If
        End If
      End If
      Return result
    End Get
    Set(value As Guid?)
      ' Unlike the string setters there is no Nothing guard, so assigning Nothing clears the id,
      ' which is how HireInformationForm_IsChecked unchecks it. ItemModel must be set, since it is
      ' used without a check.
      Dim oldValue As Guid? = ItemModel.HireInformationForm
      If ChangePropertyValue(Of Guid?)(ItemModel.HireInformationForm, value, "HireInformationForm") Then RaisePropertyChanged("HireInformationForm")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("HireInformationForm", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property HireInformationForm_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("HireInformationForm", result) Then result = EnsembleViewModel.GetTextString("HireInformationForm", "Hire Information Form")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Same checkbox pattern as AdditionalInformationForm_IsChecked. Checking takes the first form of
  ''' AvailableTortenixFormLK, and an empty list leaves the id unset so the getter keeps returning
  ''' False.
  ''' </summary>
  Public Property HireInformationForm_IsChecked As Boolean
    Get
      Return HireInformationForm.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = HireInformationForm.HasValue
      If Not value Then
        HireInformationForm = Nothing
      Else
        If AvailableTortenixFormLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & HireInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          HireInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
          RaisePropertyChanged("HireInformationForm_TortenixFormLK")
        End If
      End If
      RaisePropertyChanged("HireInformationForm_IsChecked")
      RaisePropertyChanged("HireInformationForm_Visible")
      PropertyModified(Of Boolean)("HireInformationForm_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Under Standard, the field is hidden only in View mode when no form id is set. AlwaysHidden and
  ''' any unlisted enum value hide it, and AlwaysVisible shows it.
  ''' </summary>
  Public ReadOnly Property HireInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not HireInformationForm.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("HireInformationForm")
      If result = "" Then result = "Enter HireInformationForm"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' User hook first, otherwise CoreFunctions.FormatXMLContent of HireInformationXML, which may
  ''' trigger that getter's lazy load.
  ''' </summary>
  Public ReadOnly Property HireInformationXML_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("HireInformationXML", result) Then result = CoreFunctions.FormatXMLContent(HireInformationXML)
      Return result
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "HireInformationXML", MaxLength:=10000)>
  Public Property HireInformationXML As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(HireInformationXML Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' Loads the column on demand for records that are not newly Added, once per model, and
          ' not while a read is already in progress.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.HireInformationXML_Read AndAlso Not ItemModel.HireInformationXML_Reading Then ReadHireInformationXML()
          Return ItemModel.HireInformationXML
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of String)("HireInformationXML")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing does nothing here, so callers clear the text with an empty string
      ' instead.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.HireInformationXML
        If ChangePropertyValue(Of String)(ItemModel.HireInformationXML, value, "HireInformationXML") Then
          RaisePropertyChanged("HireInformationXML")
          RaisePropertyChanged("HireInformationXML_Formatted")
        End If
        ' Set even when ChangePropertyValue reports no change.
        ItemModel.HireInformationXML_Modified = True
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("HireInformationXML", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property HireInformationXML_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("HireInformationXML", result) Then result = EnsembleViewModel.GetTextString("HireInformationXML", "Hire Information XML")
      Return result
    End Get
  End Property

  Public ReadOnly Property HireInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireInformationXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" both count as empty under VB string comparison, so in View mode the
            ' field is hidden for either.
            If HireInformationXML = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property HireInformationXML_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("HireInformationXML")
      If result = "" Then result = "Enter HireInformationXML"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Nullable teacher id with the same source order as the other fields: design placeholder, then
  ''' ItemModel, then the lookup view model, then Nothing.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "TeacherID")>
  Public Property TeacherID As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.TeacherID.HasValue Then
            result = ItemModel.TeacherID
          Else
            result = Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            result = LKTuitionApplicantViewModel.GetValue(Of Guid?)("TeacherID")
          Else
            result = Nothing
          End If
        End If
      End If
      Return result
    End Get
    Set(value As Guid?)
      ' No Nothing guard, so Nothing clears the teacher, as TeacherID_IsChecked relies on.
      ' Requires ItemModel.
      Dim oldValue As Guid? = ItemModel.TeacherID
      If ChangePropertyValue(Of Guid?)(ItemModel.TeacherID, value, "TeacherID") Then RaisePropertyChanged("TeacherID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("TeacherID", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property TeacherID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TeacherID", result) Then result = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Checking picks the first entry of AvailableTeacherLK through TeacherID_TeacherLK. With no
  ''' teachers defined it shows a message and the id stays empty, so the checkbox reads back as
  ''' unchecked.
  ''' </summary>
  Public Property TeacherID_IsChecked As Boolean
    Get
      Return TeacherID.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = TeacherID.HasValue
      If Not value Then
        TeacherID = Nothing
      Else
        If AvailableTeacherLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
        Else
          TeacherID_TeacherLK = AvailableTeacherLK(0)
          RaisePropertyChanged("TeacherID_TeacherLK")
        End If
      End If
      RaisePropertyChanged("TeacherID_IsChecked")
      RaisePropertyChanged("TeacherID_Visible")
      PropertyModified(Of Boolean)("TeacherID_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Hidden in View mode only when no teacher is set. Outside View mode the Standard case always
  ''' shows it.
  ''' </summary>
  Public ReadOnly Property TeacherID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not TeacherID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherID_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("TeacherID")
      If result = "" Then result = "Enter TeacherID"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The user hook may override the format. Otherwise a present date is formatted as two-digit day,
  ''' abbreviated month name and two-digit year in the current UI culture, so month names follow the
  ''' user's language. An empty date yields "".
  ''' </summary>
  Public ReadOnly Property FinishDate_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("FinishDate", result) Then
        If FinishDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "FinishDate")>
  Public Property FinishDate As Date?
    Get
      ' Design mode returns a fixed date. Otherwise the value is resolved from ItemModel, then the
      ' lookup view model, then Nothing.
      Dim result As Date?
      If Bootstrapper.isDesignMode Then
        result = CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.FinishDate.HasValue Then
            result = ItemModel.FinishDate
          Else
            result = Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            result = LKTuitionApplicantViewModel.GetValue(Of Date?)("FinishDate")
          Else
            result = Nothing
          End If
        End If
      End If
      Return result
    End Get
    Set(value As Date?)
      ' Accepts Nothing, which is how FinishDate_IsChecked clears the date. Both the value and its
      ' _Formatted text are notified only on an actual change.
      Dim oldValue As Date? = ItemModel.FinishDate
      If ChangePropertyValue(Of Date?)(ItemModel.FinishDate, value, "FinishDate") Then
        RaisePropertyChanged("FinishDate")
        RaisePropertyChanged("FinishDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date?)("FinishDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property FinishDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("FinishDate", result) Then result = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Unlike the lookup checkboxes this one needs no list: checking always sets a value, so the
  ''' getter reads back True after checking.
  ''' </summary>
  Public Property FinishDate_IsChecked As Boolean
    Get
      Return FinishDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = FinishDate.HasValue
      If Not value Then
        FinishDate = Nothing
      Else
        ' Date.Now.Date is today's local date at midnight, so no time-of-day part is stored.
        FinishDate = Date.Now.Date
      End If
      RaisePropertyChanged("FinishDate_IsChecked")
      RaisePropertyChanged("FinishDate_Visible")
      PropertyModified(Of Boolean)("FinishDate_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property FinishDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty finish date hides the field. In other modes Standard shows it.
            If Not FinishDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FinishDate_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("FinishDate")
      If result = "" Then result = "Enter FinishDate"
      Return result
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "LeaveReason")>
  Public Property LeaveReason As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.LeaveReason.HasValue Then
            result = ItemModel.LeaveReason
          Else
            result = Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            result = LKTuitionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
          Else
            result = Nothing
          End If
        End If
      End If
      Return result
    End Get
    Set(value As Guid?)
      ' Nothing is allowed and clears the reason. The modified flags are set even when the value
      ' is unchanged.
      Dim oldValue As Guid? = ItemModel.LeaveReason
      If ChangePropertyValue(Of Guid?)(ItemModel.LeaveReason, value, "LeaveReason") Then RaisePropertyChanged("LeaveReason")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("LeaveReason", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property LeaveReason_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("LeaveReason", result) Then result = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Checking assigns the first entry of AvailableLeaveReasonLK through LeaveReason_LeaveReasonLK.
  ''' An empty list only shows a message, so the reason stays unset and the checkbox reads back
  ''' False.
  ''' </summary>
  Public Property LeaveReason_IsChecked As Boolean
    Get
      Return LeaveReason.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = LeaveReason.HasValue
      If Not value Then
        LeaveReason = Nothing
      Else
        If AvailableLeaveReasonLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
        Else
          LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
          RaisePropertyChanged("LeaveReason_LeaveReasonLK")
        End If
      End If
      RaisePropertyChanged("LeaveReason_IsChecked")
      RaisePropertyChanged("LeaveReason_Visible")
      PropertyModified(Of Boolean)("LeaveReason_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property LeaveReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when no reason is chosen.
            If Not LeaveReason.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LeaveReason_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("LeaveReason")
      If result = "" Then result = "Enter LeaveReason"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Plain text column with no lazy load, unlike the XML fields. It is read straight from ItemModel
  ''' or the lookup view model.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
  Public Property Tags As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Tags Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Tags
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of String)("Tags")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored, so an empty string is the way to clear the tags.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Tags
        ' Only the value itself is notified here, since no derived display property is shown for
        ' Tags.
        If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Tags", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Tags_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Tags", result) Then result = EnsembleViewModel.GetTextString("Tags", "Tags")
      Return result
    End Get
  End Property

  Public ReadOnly Property Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The "" comparison is also True for Nothing in VB, so missing and empty tags both
            ' hide the field in View mode.
            If Tags = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Tags_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Tags")
      If result = "" Then result = "Enter Tags"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A positive width from the user hook wins, and zero or a negative value falls back to 800. The
  ''' hook is called twice, once to test and once to return.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same rule as FormWidth: a positive hook value wins, otherwise the height is 980.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 980
      End If
    End Get
  End Property

  'Data Storage
  Private Property vmLK As ObservableCollection(Of ILKTuitionApplicantViewModel)

  ''' <summary>
  ''' Typed view of LKViewModel, used as the fallback data source in every getter when ItemModel is
  ''' Nothing. CType throws InvalidCastException if LKViewModel is some other type, and passes
  ''' Nothing through as Nothing.
  ''' </summary>
  Public ReadOnly Property LKTuitionApplicantViewModel As LKTuitionApplicantViewModel
    Get
      Return CType(LKViewModel, LKTuitionApplicantViewModel)
    End Get
  End Property

  Private m_TuitionIsExpanded As Boolean = True

#Region "Class Setup"
  ''' <summary>
  ''' ParentCollection and Attached are set first because every setter consults them to flag the
  ''' collection as modified. Only attached instances are added to the collection's vmList.
  ''' </summary>
  Public Sub New(ParentCollection As TuitionApplicantViewModelCollection, Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    ' Runs after the collection wiring, so any setter triggered during initialisation already sees
    ' ParentCollection and Attached.
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()

    ' The view opens on the first tab with its item type description set.
    SelectedTabIndex = 0
    ItemTypeDsc = "TuitionApplicants"

    ' The toolbar is built only at run time, keeping the designer away from menu setup.
    If Not Bootstrapper.isDesignMode Then
      Call DefineMenuToolBar()
    End If

  End Sub
  ''' <summary>
  ''' Empty override: this view model loads no linked tables when the base class calls it.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

  End Sub
#End Region

End Class
