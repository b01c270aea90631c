' Exposes the exam session record's fields to the view as bindable properties. Each value comes
' from ItemModel when one is loaded, otherwise from LKExamSessionViewModel by field name, and in
' design mode from a fixed placeholder. Each field has companion properties for its label,
' tooltip, visibility and sometimes formatted text, and each consults a User* hook before falling
' back to a default. Setters write into ItemModel through ChangePropertyValue and raise change
' notifications only when it reports a change. PropertyModified runs on every set, even when the
' value stayed the same. The long text fields load lazily on first read, and two nullable links
' are also driven through checkbox properties.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core

Partial Public Class ExamSessionViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.ExamSessionModel)

  ''' <summary>
  ''' Checkbox view of the optional activity level: checked means ActivityLevel has a value.
  ''' Unchecking clears it. Checking picks the first available lookup entry, or shows a message and
  ''' sets nothing when the lookup list is empty.
  ''' </summary>
  Public Property ActivityLevel_IsChecked() As Boolean
    Get
      Return Me.ActivityLevel.HasValue
    End Get
    Set(ByVal value As Boolean)
      ' Captured before any change, so PropertyModified receives the checked state as it was
      ' before this set.
      Dim originalValue As Boolean = Me.ActivityLevel.HasValue
      If value = False Then
        Me.ActivityLevel = Nothing
      Else
        ' With no lookup entries there is nothing to select, so ActivityLevel stays empty and the
        ' getter keeps returning False.
        If Me.AvailableActivityLevelLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Me.ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
        Else
          ' The first entry of AvailableActivityLevelLK is the default choice. The lookup property
          ' is then announced so a bound selector shows it.
          Me.ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK(0)
          Me.RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
        End If
      End If
      ' Raised on every path, including the empty-list case. A bound checkbox then re-reads
      ' HasValue, finds it still False, and shows unchecked again. Visibility is raised too,
      ' because in View mode it depends on whether a value is set.
      Me.RaisePropertyChanged("ActivityLevel_IsChecked")
      Me.RaisePropertyChanged("ActivityLevel_Visible")
      Me.PropertyModified(Of Boolean)("ActivityLevel_IsChecked", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' User code can force the field hidden or visible. Under UseDefault, View mode hides the field
  ''' while ActivityLevel is empty, and every other view mode shows it.
  ''' </summary>
  Public ReadOnly Property ActivityLevel_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityLevel")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            If Me.ActivityLevel.HasValue = False Then Return False
          End If
          Return True
      End Select
      ' Reached only when UserCodeCheckVisibility returns a value none of the three cases match.
      ' The field is then hidden.
      Return False
    End Get
  End Property

  Public ReadOnly Property ActivityLevel_ToolTip() As String
    Get
      ' When no user tooltip is defined, a generic prompt is used. Nothing also compares equal to
      ' "" in Visual Basic, so a Nothing result falls back as well.
      Dim ttDsc As String = Me.UserDefinedToolTip("ActivityLevel")
      If ttDsc = "" Then ttDsc = "Enter ActivityLevel"
      Return ttDsc
    End Get
  End Property

  ''' <summary>
  ''' The attribute ties this property to the MinimumRequirements column of tblExamSession and caps
  ''' the text at 10000 characters.
  ''' </summary>
  <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
  Public Property MinimumRequirements() As String
    Get
      ' Source order is: design-mode placeholder, then the loaded ItemModel, then the lookup view
      ' model by field name, else Nothing.
      If Bootstrapper.isDesignMode Then
        Return "(MinimumRequirements Value)"
      ElseIf IsNothing(Me.ItemModel) = False Then
        ' Lazy load of the text. It is read only for records that already exist, have not been
        ' read yet, and are not mid-read. The _Reading check keeps a second read from starting
        ' while one is under way. New records skip the read because they have nothing stored.
        If Me.ItemModel.ObjectState <> DataEnums.ObjectStateEnum.IsNew AndAlso
           Me.ItemModel.MinimumRequirements_Read = False AndAlso
           Me.ItemModel.MinimumRequirements_Reading = False Then
          Me.ReadMinimumRequirements()
        End If
        ' Returned after any read has run, so a completed read supplies the stored text on first
        ' access.
        Return Me.ItemModel.MinimumRequirements
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of String)("MinimumRequirements")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is ignored entirely: the value stays, no notification is raised and
      ' nothing is marked modified.
      If value IsNot Nothing Then
        Dim originalValue As String = Me.ItemModel.MinimumRequirements
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
          Me.RaisePropertyChanged("MinimumRequirements")
        End If
        ' The model's own modified flag is set even when ChangePropertyValue reported no change.
        ' Any non-Nothing assignment, including the same text, marks the field modified.
        Me.ItemModel.MinimumRequirements_Modified = True
        Me.PropertyModified(Of String)("MinimumRequirements", originalValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property MinimumRequirements_Label() As String
    Get
      Dim label As String = ""
      ' UserGetLabelDsc fills label and returns True when user code supplies one. Otherwise the
      ' text is looked up by key, with "Minimum Requirements" as the default.
      If Me.UserGetLabelDsc("MinimumRequirements", label) = False Then
        label = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property MinimumRequirements_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("MinimumRequirements")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' Reading MinimumRequirements here goes through the getter, so evaluating visibility
            ' in View mode can trigger the lazy read. Both empty text and Nothing hide the field.
            If Me.MinimumRequirements = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property MinimumRequirements_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("MinimumRequirements")
      If ttDsc = "" Then ttDsc = "Enter MinimumRequirements"
      Return ttDsc
    End Get
  End Property
  ''' <summary>
  ''' Same lazy-loading, Nothing-ignoring pattern as MinimumRequirements, using the Instructions
  ''' read flags and ReadInstructions.
  ''' </summary>
  <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
  Public Property Instructions() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Instructions Value)"
      ElseIf IsNothing(Me.ItemModel) = False Then
        If Me.ItemModel.ObjectState <> DataEnums.ObjectStateEnum.IsNew AndAlso
           Me.ItemModel.Instructions_Read = False AndAlso
           Me.ItemModel.Instructions_Reading = False Then
          ' Guarded by the same three conditions as ReadMinimumRequirements: the record is not
          ' new, not yet read and not currently being read.
          Me.ReadInstructions()
        End If
        Return Me.ItemModel.Instructions
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of String)("Instructions")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      If value IsNot Nothing Then
        Dim originalValue As String = Me.ItemModel.Instructions
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.Instructions, value, "Instructions") Then
          Me.RaisePropertyChanged("Instructions")
        End If
        ' Set on every non-Nothing assignment, whether or not the text actually changed.
        Me.ItemModel.Instructions_Modified = True
        Me.PropertyModified(Of String)("Instructions", originalValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Instructions_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("Instructions", label) = False Then
        label = EnsembleViewModel.GetTextString("Instructions", "Instructions")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property Instructions_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Instructions")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' The getter call here may start the lazy read. Empty text and Nothing both hide the
            ' field in View mode.
            If Me.Instructions = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Instructions_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("Instructions")
      If ttDsc = "" Then ttDsc = "Enter Instructions"
      Return ttDsc
    End Get
  End Property
  Public ReadOnly Property Cost_Formatted() As String
    Get
      Dim fmtdVal As String = ""
      If Me.UserGetFormattedValue("Cost", fmtdVal) = False Then
        ' The "c" format uses the current culture's currency symbol and decimal places. For
        ' example, a cost of 12.5 becomes "$12.50" under en-US.
        fmtdVal = String.Format("{0:c}", Me.Cost)
      End If
      Return fmtdVal
    End Get
  End Property
  <VSEditor("tblExamSession", "Cost")>
  Public Property Cost() As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        ' Design-time placeholder so designers show a non-zero amount.
        Return 1
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.Cost
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Decimal)("Cost")
      Else
        ' Nothing converted to Decimal is 0, so without a model or lookup the cost reads as zero.
        Return Nothing
      End If
    End Get
    Set(ByVal value As Decimal)
      Dim originalValue As Decimal = Me.ItemModel.Cost
      ' Cost_Formatted is derived from Cost, so it is announced together with it. Without this, a
      ' bound formatted display would keep the old amount.
      If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Cost, value, "Cost") Then
        Me.RaisePropertyChanged("Cost")
        Me.RaisePropertyChanged("Cost_Formatted")
      End If
      ' Called even when ChangePropertyValue found the value unchanged.
      Me.PropertyModified(Of Decimal)("Cost", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property Cost_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("Cost", label) = False Then
        label = EnsembleViewModel.GetTextString("Cost", "Cost")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property Cost_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Cost")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' For a Decimal, comparing with Nothing means comparing with 0. A cost of exactly zero
            ' therefore hides the field in View mode.
            If Me.Cost = Nothing Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Cost_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("Cost")
      If ttDsc = "" Then ttDsc = "Enter Cost"
      Return ttDsc
    End Get
  End Property
  ''' <summary>
  ''' Non-nullable Guid, unlike AdditionalInformationForm. With no model or lookup, the getter's
  ''' Nothing becomes the Guid default value.
  ''' </summary>
  <VSEditor("tblExamSession", "LedgerCode")>
  Public Property LedgerCode() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.LedgerCode
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Guid)("LedgerCode")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      Dim originalValue As Guid = Me.ItemModel.LedgerCode
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.LedgerCode, value, "LedgerCode") Then
        Me.RaisePropertyChanged("LedgerCode")
      End If
      Me.PropertyModified(Of Guid)("LedgerCode", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property LedgerCode_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("LedgerCode", label) = False Then
        label = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property LedgerCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("LedgerCode")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' The View-mode branch does nothing here, so under UseDefault the ledger code is shown
          ' in every view mode.
          If Me.ViewMode = ViewModeEnum.View Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property LedgerCode_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("LedgerCode")
      If ttDsc = "" Then ttDsc = "Enter LedgerCode"
      Return ttDsc
    End Get
  End Property
  Public ReadOnly Property ExamSessionStatus_Formatted() As String
    Get
      Dim fmtdVal As String = ""
      If Me.UserGetFormattedValue("ExamSessionStatus", fmtdVal) = False Then
        ' Applies when user code supplies no formatted value. A Nothing status short-circuits to
        ' empty text before the Select Case.
        If Me.ExamSessionStatus Is Nothing Then Return ""
        ' Maps the single-letter codes: "L" becomes "Live" and "P" becomes "Pending". Any other
        ' code formats as empty text, so a new status letter also needs a case here.
        Select Case Me.ExamSessionStatus
          Case "L"
            Return "Live"
          Case "P"
            Return "Pending"
          Case Else
            Return ""
        End Select
      End If
      Return fmtdVal
    End Get
  End Property
  ''' <summary>
  ''' MaxLength of 1 matches the single-letter status codes decoded by ExamSessionStatus_Formatted.
  ''' </summary>
  <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
  Public Property ExamSessionStatus() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "L"
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.ExamSessionStatus
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of String)("ExamSessionStatus")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' As with the text fields, assigning Nothing is ignored, so the status cannot be cleared
      ' through this setter.
      If value IsNot Nothing Then
        Dim originalValue As String = Me.ItemModel.ExamSessionStatus
        If Me.ChangePropertyValue(Of String)(Me.ItemModel.ExamSessionStatus, value, "ExamSessionStatus") Then
          Me.RaisePropertyChanged("ExamSessionStatus")
          ' The formatted description depends on the code, so it is announced together with it.
          Me.RaisePropertyChanged("ExamSessionStatus_Formatted")
        End If
        Me.PropertyModified(Of String)("ExamSessionStatus", originalValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ExamSessionStatus_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("ExamSessionStatus", label) = False Then
        label = EnsembleViewModel.GetTextString("ExamSessionStatus", "Exam Session Status")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property ExamSessionStatus_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamSessionStatus")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' Nothing compares equal to "", so both an empty status and a missing one hide the
            ' field in View mode.
            If Me.ExamSessionStatus = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ExamSessionStatus_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("ExamSessionStatus")
      If ttDsc = "" Then ttDsc = "Enter ExamSessionStatus"
      Return ttDsc
    End Get
  End Property
  ''' <summary>
  ''' Same non-nullable Guid pattern as LedgerCode.
  ''' </summary>
  <VSEditor("tblExamSession", "ExamBoard")>
  Public Property ExamBoard() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.ExamBoard
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Guid)("ExamBoard")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      Dim originalValue As Guid = Me.ItemModel.ExamBoard
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamBoard, value, "ExamBoard") Then
        Me.RaisePropertyChanged("ExamBoard")
      End If
      Me.PropertyModified(Of Guid)("ExamBoard", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoard_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("ExamBoard", label) = False Then
        label = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property ExamBoard_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ExamBoard")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' As with LedgerCode, UseDefault shows the exam board in every view mode.
          If Me.ViewMode = ViewModeEnum.View Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ExamBoard_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("ExamBoard")
      If ttDsc = "" Then ttDsc = "Enter ExamBoard"
      Return ttDsc
    End Get
  End Property
  ''' <summary>
  ''' Same non-nullable Guid pattern as LedgerCode and ExamBoard.
  ''' </summary>
  <VSEditor("tblExamSession", "VATCode")>
  Public Property VATCode() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.VATCode
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Guid)("VATCode")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      Dim originalValue As Guid = Me.ItemModel.VATCode
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VATCode, value, "VATCode") Then
        Me.RaisePropertyChanged("VATCode")
      End If
      Me.PropertyModified(Of Guid)("VATCode", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property VATCode_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("VATCode", label) = False Then
        label = EnsembleViewModel.GetTextString("VATCode", "VATCode")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property VATCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          ' UseDefault shows the VAT code in every view mode, including View.
          If Me.ViewMode = ViewModeEnum.View Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property VATCode_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("VATCode")
      If ttDsc = "" Then ttDsc = "Enter VATCode"
      Return ttDsc
    End Get
  End Property
  <VSEditor("tblExamSession", "AdditionalInformationForm")>
  Public Property AdditionalInformationForm() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNothing(Me.ItemModel) = False Then
        ' Passes the nullable value through unchanged. A record with no form yields Nothing, which
        ' makes AdditionalInformationForm_IsChecked False.
        If Me.ItemModel.AdditionalInformationForm IsNot Nothing Then
          Return Me.ItemModel.AdditionalInformationForm
        Else
          Return Nothing
        End If
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      Dim originalValue As Guid? = Me.ItemModel.AdditionalInformationForm
      ' Unlike the string setters, Nothing is accepted here and clears the link.
      ' AdditionalInformationForm_IsChecked relies on this when unchecked.
      If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
        Me.RaisePropertyChanged("AdditionalInformationForm")
      End If
      Me.PropertyModified(Of Guid?)("AdditionalInformationForm", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property AdditionalInformationForm_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AdditionalInformationForm", label) = False Then
        label = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Same checkbox pattern as ActivityLevel_IsChecked. Checking selects the first entry of
  ''' AvailableTortenixFormLK, or shows a message and leaves the form unset when that list is empty.
  ''' </summary>
  Public Property AdditionalInformationForm_IsChecked() As Boolean
    Get
      Return Me.AdditionalInformationForm.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim originalValue As Boolean = Me.AdditionalInformationForm.HasValue
      If value = False Then
        Me.AdditionalInformationForm = Nothing
      Else
        If Me.AvailableTortenixFormLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Me.AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          Me.AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
          Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If
      ' Raised even after the empty-list message, so a bound checkbox re-reads HasValue and
      ' returns to unchecked. Visibility is raised because View mode hides the field when no form
      ' is set.
      Me.RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      Me.RaisePropertyChanged("AdditionalInformationForm_Visible")
      Me.PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", originalValue, True)
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode the field is hidden while no form is linked.
            If Me.AdditionalInformationForm.HasValue = False Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("AdditionalInformationForm")
      If ttDsc = "" Then ttDsc = "Enter AdditionalInformationForm"
      Return ttDsc
    End Get
  End Property
  Public ReadOnly Property OpenDate_Formatted() As String
    Get
      Dim fmtdVal As String = ""
      If Me.UserGetFormattedValue("OpenDate", fmtdVal) = False Then
        ' Uses the UI culture, not the formatting culture. The result is a two-digit day, the
        ' culture's abbreviated month name and a two-digit year, separated by hyphens.
        fmtdVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OpenDate)
      End If
      Return fmtdVal
    End Get
  End Property
  <VSEditor("tblExamSession", "OpenDate")>
  Public Property OpenDate() As Date
    Get
      If Bootstrapper.isDesignMode Then
        ' Design-time placeholder date so designers have something to render.
        Return CDate("01-Jan-2000")
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.OpenDate
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Date)("OpenDate")
      Else
        ' Nothing converted to Date is the type's default value. This is also the value that
        ' OpenDate_Visible treats as empty.
        Return Nothing
      End If
    End Get
    Set(ByVal value As Date)
      Dim originalValue As Date = Me.ItemModel.OpenDate
      If Me.ChangePropertyValue(Of Date)(Me.ItemModel.OpenDate, value, "OpenDate") Then
        Me.RaisePropertyChanged("OpenDate")
        ' OpenDate_Formatted is derived from OpenDate, so it is announced together with it.
        Me.RaisePropertyChanged("OpenDate_Formatted")
      End If
      Me.PropertyModified(Of Date)("OpenDate", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property OpenDate_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("OpenDate", label) = False Then
        label = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property OpenDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("OpenDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' For a Date, comparing with Nothing compares with the default value. An unset date is
            ' therefore hidden in View mode, while any real date shows.
            If Me.OpenDate = Nothing Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property OpenDate_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("OpenDate")
      If ttDsc = "" Then ttDsc = "Enter OpenDate"
      Return ttDsc
    End Get
  End Property
  Public ReadOnly Property CloseDate_Formatted() As String
    Get
      Dim fmtdVal As String = ""
      If Me.UserGetFormattedValue("CloseDate", fmtdVal) = False Then
        ' Same UI-culture day-month-year format as OpenDate_Formatted.
        fmtdVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CloseDate)
      End If
      Return fmtdVal
    End Get
  End Property
  <VSEditor("tblExamSession", "CloseDate")>
  Public Property CloseDate() As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf IsNothing(Me.ItemModel) = False Then
        Return Me.ItemModel.CloseDate
      ElseIf IsNothing(Me.LKExamSessionViewModel) = False Then
        Return Me.LKExamSessionViewModel.GetValue(Of Date)("CloseDate")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Date)
      Dim originalValue As Date = Me.ItemModel.CloseDate
      If Me.ChangePropertyValue(Of Date)(Me.ItemModel.CloseDate, value, "CloseDate") Then
        Me.RaisePropertyChanged("CloseDate")
        ' Keeps CloseDate_Formatted in step with CloseDate.
        Me.RaisePropertyChanged("CloseDate_Formatted")
      End If
      Me.PropertyModified(Of Date)("CloseDate", originalValue, True)
    End Set
  End Property
  Public ReadOnly Property CloseDate_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("CloseDate", label) = False Then
        label = EnsembleViewModel.GetTextString("CloseDate", "Close Date")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property CloseDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CloseDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.UseDefault
          If Me.ViewMode = ViewModeEnum.View Then
            ' As with OpenDate, only the default Date value counts as empty and hides the field in
            ' View mode.
            If Me.CloseDate = Nothing Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property CloseDate_ToolTip() As String
    Get
      Dim ttDsc As String = Me.UserDefinedToolTip("CloseDate")
      If ttDsc = "" Then ttDsc = "Enter CloseDate"
      Return ttDsc
    End Get
  End Property

End Class
