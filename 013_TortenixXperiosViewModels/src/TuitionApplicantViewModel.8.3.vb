Imports System
Imports System.Collections.Generic
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


#Region "TuitionApplicantViewModel"

' Entity: TuitionApplicant

Partial Public Class TuitionApplicantViewModel

  Inherits PupilActivityViewModel

  ' Property SiblingDiscountValue formatted
  Public ReadOnly Property SiblingDiscountValue_Formatted As String
    Get
      Dim result As String = ""
      ' A user-defined format takes precedence over the default formatting below.
      If UserGetFormattedValue("SiblingDiscountValue", result) Then Return result
      ' When no user format is defined, the value uses the current culture's default Single
      ' formatting, so 0.5 shows as "0.5" or "0,5".
      Return String.Format("{0}", SiblingDiscountValue)
    End Get
  End Property

  ' Property SiblingDiscountValue
  Public Overrides Property SiblingDiscountValue() As Single
    Get
      ' Default behaviour. Avoids recursion during design time
      If (Bootstrapper.IsDesignMode) Then Return 1.0
      ' Return the corresponding value from the appropriate location
      If (ItemModel IsNot Nothing) Then Return ItemModel.SiblingDiscountValue
      ' Reads go in this order: design mode, then ItemModel, then the lookup view model, then 0.
      If (LKTuitionApplicantViewModel IsNot Nothing) Then Return LKTuitionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
      Return 0.0
    End Get
    Set(ByVal value As Single)
      ' Modify the appropriate data (and only if modified)
      If (ItemModel IsNot Nothing) Then
        ' This is read before ChangePropertyValue writes the field, so PropertyModified gets the
        ' value from before the change.
        Dim oldValue As Single = ItemModel.SiblingDiscountValue
        ' The bookkeeping after this If runs on every set, so assigning the current value still
        ' marks the item, its collection and this view model as modified and logs a change. Only
        ' the change notifications depend on ChangePropertyValue reporting a change.
        If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
          RaisePropertyChanged("SiblingDiscountValue")
          RaisePropertyChanged("SiblingDiscountValue_Formatted")
        End If
        ItemModel.MarkAsModified()
        ' ParentCollection is only flagged while this item is attached to it.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("SiblingDiscountValue", oldValue, True)
        Return
      End If

      ' Without an ItemModel the value is not stored anywhere, including the
      ' LKTuitionApplicantViewModel source the getter falls back to.
      Exit Property
    End Set
  End Property

  ' Property SiblingDiscountValue label
  Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
    Get
      Dim result As String = ""
      ' A user-defined label takes precedence over the language string.
      If UserGetLabelDsc("SiblingDiscountValue", result) Then Return result
      Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
    End Get
  End Property

  ' Property SiblingDiscountValue visibility
  Public Overrides ReadOnly Property SiblingDiscountValue_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("SiblingDiscountValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.Details Then Return True
          ' In Details view a zero discount is hidden. Every other view mode shows the field.
          If (SiblingDiscountValue = 0.0) Then Return False
          Return True
      End Select
      ' Any visibility result other than the three handled cases hides the field.
      Return False
    End Get
  End Property

  ' Property SiblingDiscountValue tooltip
  Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("SiblingDiscountValue")
      If (result = "") Then result = ""
      Return result
    End Get
  End Property

  ' Property StartDate formatted
  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("StartDate", result) Then Return result
      ' A missing date gives "". The month abbreviation follows the current UI culture, and the
      ' year has two digits.
      If (StartDate.HasValue) Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      Return result
    End Get
  End Property

  ' Property StartDate
  Public Overrides Property StartDate() As Date?
    Get
      ' Default behaviour. Avoids recursion during design time
      If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")
      ' Return the corresponding value from the appropriate location
      If (ItemModel IsNot Nothing) Then Return If(ItemModel.StartDate.HasValue, ItemModel.StartDate, Nothing)
      If (LKTuitionApplicantViewModel IsNot Nothing) Then Return LKTuitionApplicantViewModel.GetValue(Of Date?)("StartDate")
      Return Nothing
    End Get
    Set(ByVal value As Date?)
      ' Modify the appropriate data (and only if modified)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Date? = ItemModel.StartDate
        If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
          RaisePropertyChanged("StartDate")
          RaisePropertyChanged("StartDate_Formatted")
          ' StartDate_Visible is raised here because in Details view it depends on whether a date
          ' is set.
          RaisePropertyChanged("StartDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("StartDate", oldValue, True)
        Return
      End If

      Exit Property
    End Set
  End Property

  ' Property StartDate label
  Public Overrides ReadOnly Property StartDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("StartDate", result) Then Return result
      Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
    End Get
  End Property

  ' Property StartDate checked
  Public Overrides Property StartDate_IsChecked As Boolean
    Get
      ' The checkbox is derived from StartDate and has no state of its own.
      Return StartDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = StartDate.HasValue
      ' Checking the box always puts today's local date here, with the time cleared, and replaces
      ' any date already set. Unchecking clears the date. Either way the change goes through the
      ' StartDate setter, so it is recorded as a modification.
      StartDate = If(value, New Date?(Date.Now.Date), Nothing)
      RaisePropertyChanged("StartDate_IsChecked")
      RaisePropertyChanged("StartDate_Visible")
      ' The value logged here is the checked state from before the change.
      PropertyModified("StartDate_IsChecked", oldValue, True)
    End Set
  End Property

  ' Property StartDate visibility
  Public Overrides ReadOnly Property StartDate_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.Details Then Return True
          ' In Details view the field is hidden when no date is set.
          If (Not StartDate.HasValue) Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property

  ' Property StartDate tooltip
  Public Overrides ReadOnly Property StartDate_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("StartDate")
      If (result = "") Then result = ""
      Return result
    End Get
  End Property

  ' Property Status formatted
  Public ReadOnly Property Status_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Status", result) Then Return result
      ' The status descriptions are fixed text, not looked up through XperiosLanguage. A missing
      ' or unlisted code gives "".
      If (Status Is Nothing) Then Return ""
      Select Case Status
        Case "A" : Return "Active"
        Case "C" : Return "Cancelled Application"
        Case "D" : Return "Offer Declined"
        Case "E" : Return "Evaluating"
        Case "M" : Return "Modification Requested"
        Case "O" : Return "Offered"
        Case "Q" : Return "Waiting Schedule"
        Case "R" : Return "Requested Cancellation"
        Case "V" : Return "Validation Required"
        Case "W" : Return "Waiting List"
        Case "Z" : Return "Progressing"
        Case Else : Return ""
      End Select
    End Get
  End Property

  ' Property Status
  Public Overrides Property Status() As String
    Get
      ' Default behaviour. Avoids recursion during design time
      If (Bootstrapper.IsDesignMode) Then Return "A"
      ' Return the corresponding value from the appropriate location
      If (ItemModel IsNot Nothing) Then Return ItemModel.Status
      If (LKTuitionApplicantViewModel IsNot Nothing) Then Return LKTuitionApplicantViewModel.GetValue(Of String)("Status")
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored, so this setter cannot clear the status. An empty string is still
      ' stored.
      If (value Is Nothing) Then Exit Property
      ' Modify the appropriate data (and only if modified)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As String = ItemModel.Status
        ' Notifications are raised only when the status actually changes, but the modification
        ' bookkeeping below always runs.
        If ChangePropertyValue(ItemModel.Status, value, "Status") Then
          RaisePropertyChanged("Status")
          RaisePropertyChanged("Status_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Status", oldValue, True)
        Return
      End If

      Exit Property
    End Set
  End Property

  ' Property Status label
  Public Overrides ReadOnly Property Status_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Status", result) Then Return result
      Return XperiosLanguage.GetLanguageString("Status", "Status")
    End Get
  End Property

  ' Property Status visibility
  Public Overrides ReadOnly Property Status_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.Details Then Return True
          ' In Visual Basic a Nothing string compares equal to "", so a missing or empty status is
          ' hidden in Details view.
          If (Status = "") Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (Active) visibility
  Public ReadOnly Property Status_Active_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_Active")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        ' UseCode shows this status option with no further check. The same holds for the other
        ' per-status options below.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (Cancelled) visibility
  Public ReadOnly Property Status_Cancelled_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (OfferDeclined) visibility
  Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_OfferDeclined")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (Evaluating) visibility
  Public ReadOnly Property Status_Evaluating_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_Evaluating")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (ModificationRequested) visibility
  Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_ModificationRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (OfferPlaced) visibility
  Public ReadOnly Property Status_OfferPlaced_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_OfferPlaced")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (QueuedToSchedule) visibility
  Public ReadOnly Property Status_QueuedToSchedule_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_QueuedToSchedule")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (RequestedCancellation) visibility
  Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (ValidationRequired) visibility
  Public ReadOnly Property Status_ValidationRequired_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_ValidationRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (Waiting) visibility
  Public ReadOnly Property Status_Waiting_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_Waiting")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status (Progressing) visibility
  Public ReadOnly Property Status_Progressing_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status_Progressing")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode : Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Status tooltip
  Public Overrides ReadOnly Property Status_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Status")
      ' When no user tooltip is defined, this falls back to the "Status_ToolTip" language string.
      If (result = "") Then result = XperiosLanguage.GetLanguageString("Status_ToolTip", "A-Application State, T-In Tuition State, C-Cancelled State")
      Return result
    End Get
  End Property

  ' Property Subject
  <VSEditor("tblTuitionApplicant", "Subject")>
  Public Property Subject() As Guid?
    Get
      ' Default behaviour. Avoids recursion during design time
      If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Return the corresponding value from the appropriate location
      If (ItemModel IsNot Nothing) Then Return If(ItemModel.Subject.HasValue, ItemModel.Subject, Nothing)
      If (LKTuitionApplicantViewModel IsNot Nothing) Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Subject")
      Return Nothing
    End Get
    Set(ByVal value As Guid?)
      ' Modify the appropriate data (and only if modified)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Guid? = ItemModel.Subject
        If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
          RaisePropertyChanged("Subject")
          ' Subject_Visible depends on Subject.HasValue in Details view, so it must be refreshed
          ' when Subject changes.
          RaisePropertyChanged("Subject_Visible")
          ' This lets the bound lookup selection show the new Subject.
          RaisePropertyChanged("Subject_SubjectLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Subject", oldValue, True)
        Return
      End If

      Exit Property
    End Set
  End Property

  ' Property Subject label
  Public ReadOnly Property Subject_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Subject", result) Then Return result
      Return XperiosLanguage.GetLanguageString("Subject", "Subject")
    End Get
  End Property

  ' Property Subject checked
  Public Property Subject_IsChecked As Boolean
    Get
      ' The checkbox is derived from Subject and has no state of its own.
      Return Subject.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = Subject.HasValue
      If (Not value) Then
        ' Clearing goes through the Subject setter, so the change is recorded like a direct edit.
        Subject = Nothing
      Else
        ' With no subjects to choose from, Subject stays unset. The notifications below make the
        ' checkbox read HasValue again, so it returns to unchecked.
        If (Me.AvailableSubjectLK.Count = 0) Then
          DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
        Else
          ' Checking the box picks the first available subject, not one chosen by the user.
          Subject_SubjectLK = Me.AvailableSubjectLK(0)
          RaisePropertyChanged("Subject_SubjectLK")
        End If
      End If
      ' This is raised on every path, including the empty-list path, so the bound checkbox always
      ' shows the real state of Subject.
      RaisePropertyChanged("Subject_IsChecked")
      RaisePropertyChanged("Subject_Visible")
      ' This is logged even when the empty list left Subject unchanged.
      PropertyModified("Subject_IsChecked", oldValue, True)
    End Set
  End Property

  ' Property Subject visibility
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.Details Then Return True
          ' In Details view the field is hidden when no subject is set.
          If (Not Subject.HasValue) Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property

  ' Property Subject tooltip
  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Subject")
      If (result = "") Then result = ""
      Return result
    End Get
  End Property

  ' Property Subsidy
  <VSEditor("tblTuitionApplicant", "Subsidy")>
  Public Overrides Property Subsidy() As Guid?
    Get
      ' Default behaviour. Avoids recursion during design time
      If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Return the corresponding value from the appropriate location
      If (ItemModel IsNot Nothing) Then Return If(ItemModel.Subsidy.HasValue, ItemModel.Subsidy, Nothing)
      If (LKTuitionApplicantViewModel IsNot Nothing) Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Subsidy")
      Return Nothing
    End Get
    Set(ByVal value As Guid?)
      ' Modify the appropriate data (and only if modified)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Guid? = ItemModel.Subsidy
        If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
          RaisePropertyChanged("Subsidy")
          RaisePropertyChanged("Subsidy_Visible")
          ' This lets the bound lookup selection show the new Subsidy.
          RaisePropertyChanged("Subsidy_SubsidyLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Subsidy", oldValue, True)
        Return
      End If

      Exit Property
    End Set
  End Property

  ' Property Subsidy label
  Public Overrides ReadOnly Property Subsidy_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Subsidy", result) Then Return result
      Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
    End Get
  End Property

  ' Property Subsidy checked
  Public Overrides Property Subsidy_IsChecked As Boolean
    Get
      ' The checkbox is derived from Subsidy and has no state of its own.
      Return Subsidy.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = Subsidy.HasValue
      If (Not value) Then
        ' Clearing goes through the Subsidy setter, so the change is recorded like a direct edit.
        Subsidy = Nothing
      Else
        ' As with Subject, an empty list leaves Subsidy unset and the checkbox goes back to
        ' unchecked.
        If (Me.AvailableSubsidyLK.Count = 0) Then
          DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
        Else
          ' Checking the box picks the first available subsidy.
          Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
          RaisePropertyChanged("Subsidy_SubsidyLK")
        End If
      End If
      RaisePropertyChanged("Subsidy_IsChecked")
      RaisePropertyChanged("Subsidy_Visible")
      ' This is logged even when no subsidy was assigned.
      PropertyModified("Subsidy_IsChecked", oldValue, True)
    End Set
  End Property

End Class


#End Region
