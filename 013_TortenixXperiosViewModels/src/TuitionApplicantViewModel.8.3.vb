' Exposes a tuition applicant's sibling discount value, start date, status and subsidy to the UI
' as bindable properties, each with formatted-text, label, visibility, tooltip or checked
' companions. Reads come from ItemModel when one is set, otherwise from
' LKTuitionApplicantViewModel, while the setter writes only through ItemModel and raises
' notifications for the property and the companions derived from it. Formatted, label, visibility
' and tooltip companions first ask a user hook and fall back to built-in rules only when the hook
' declines. Checked setters switch an optional value on or off and report the change through
' PropertyModified.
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


  ' Property SiblingDiscountValue formatted
  Public ReadOnly Property SiblingDiscountValue_Formatted As String
    Get
      Dim result As String = ""
      ' UserGetFormattedValue returns True after filling result with user text; otherwise the
      ' Single is formatted plainly, so 0.15 becomes "0.15".
      If UserGetFormattedValue("SiblingDiscountValue", result) Then Return result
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
      ' Without an ItemModel the value is read by field name from the lookup view model, and with
      ' neither source it is 0.0.
      If (LKTuitionApplicantViewModel IsNot Nothing) Then Return LKTuitionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
      Return 0.0
    End Get
    Set(ByVal value As Single)
      ' Modify the appropriate data (and only if modified)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Single = ItemModel.SiblingDiscountValue
        ' Notifications fire only when ChangePropertyValue reports a change, and the _Formatted
        ' companion is raised too so bound text refreshes.
        If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
          RaisePropertyChanged("SiblingDiscountValue")
          RaisePropertyChanged("SiblingDiscountValue_Formatted")
        End If
        ' These modification steps run whether or not the value changed.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is attached to it.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' oldValue was captured before the write so PropertyModified receives the prior value.
        PropertyModified("SiblingDiscountValue", oldValue, True)
        Return
      End If

      ' Without an ItemModel the assignment is ignored.
      Exit Property
    End Set
  End Property

  ' Property SiblingDiscountValue label
  Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
    Get
      Dim result As String = ""
      ' A user-defined label wins; otherwise the language string for the field is used, with the
      ' English text as its default.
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
        ' Outside Details view the field is always shown; in Details it is hidden when the
        ' discount is exactly 0.0.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.Details Then Return True
          If (SiblingDiscountValue = 0.0) Then Return False
          Return True
      End Select
      ' Any other hook result hides the field.
      Return False
    End Get
  End Property

  ' Property SiblingDiscountValue tooltip
  Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
    Get
      ' The tooltip comes only from the user hook.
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
      ' Uses the UI culture with a two-digit day, abbreviated month name and two-digit year; stays
      ' empty when no start date is set.
      If (StartDate.HasValue) Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      Return result
    End Get
  End Property



  ' Property StartDate checked
  Public Overrides Property StartDate_IsChecked As Boolean
    Get
      Return StartDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = StartDate.HasValue
      ' Checking sets the start date to today with the time cut off; unchecking clears it.
      StartDate = If(value, New Date?(Date.Now.Date), Nothing)
      RaisePropertyChanged("StartDate_IsChecked")
      ' Visibility is raised as well because in Details view it depends on whether a start date
      ' exists.
      RaisePropertyChanged("StartDate_Visible")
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
          If (Not StartDate.HasValue) Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property


  ' Property Status formatted
  Public ReadOnly Property Status_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Status", result) Then Return result
      ' A Nothing status and any code not listed below give empty text.
      If (Status Is Nothing) Then Return ""
      Select Case Status
        ' Each single-letter code maps to a fixed English phrase, so "W" yields "Waiting List".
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



  ' Property Status visibility
  Public Overrides ReadOnly Property Status_Visible As Boolean
    Get
      ' Method 1: By definition of the user visibility
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.Details Then Return True
          ' In Visual Basic a Nothing string compares equal to "", so a missing status is hidden
          ' too.
          If (Status = "") Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property




















  ' Property Subsidy checked
  Public Overrides Property Subsidy_IsChecked As Boolean
    Get
      Return Subsidy.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = Subsidy.HasValue
      If (Not value) Then
        Subsidy = Nothing
      Else
        ' With no subsidies to choose from, a message is shown and Subsidy stays empty.
        If (Me.AvailableSubsidyLK.Count = 0) Then
          DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
        Else
          ' Otherwise the first available subsidy is preselected.
          Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
          RaisePropertyChanged("Subsidy_SubsidyLK")
        End If
      End If
      ' Raising IsChecked makes bindings re-read HasValue, so a refused check shows as unchecked
      ' again.
      RaisePropertyChanged("Subsidy_IsChecked")
      RaisePropertyChanged("Subsidy_Visible")
      PropertyModified("Subsidy_IsChecked", oldValue, True)
    End Set
  End Property

End Class


#End Region
