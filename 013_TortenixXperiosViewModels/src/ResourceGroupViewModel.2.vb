' Exposes filtered lookup lists and a set of read-only, display-ready fields that are all read
' from a linked activity rate record. Each rate field comes as a group: a raw value with a
' design-mode placeholder, sometimes a Formatted text that turns a one-letter code into a fixed
' description, a Label and a Visible flag. The Label, Formatted and Visible getters each first
' call a user hook keyed by the prefixed field name (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility), and use built-in behaviour only when the hook declines. Every raw
' value is read through null-conditional access, so a missing rate record gives Nothing, 0, False
' or 0.0 instead of throwing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceGroupViewModel
  Inherits RecordCardBaseViewModel(Of ResourceGroupModel)

#Region " model properties "

  ''' <summary>
  ''' This returns Nothing, not an empty list, while TortenixFormLK is unassigned, so a binding
  ''' must handle Nothing. Otherwise the list is passed through FilterLookup under the key
  ''' "TortenixForm".
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
    Get
      If TortenixFormLK Is Nothing Then Return Nothing
      Return FilterLookup("TortenixForm", TortenixFormLK)
    End Get
  End Property
  ''' <summary>
  ''' The getter and setter only read and write the backing field; the setter raises no change
  ''' notice itself, so a view bound to the filtered property sees a replaced list only when it
  ''' reads that property again.
  ''' </summary>
  Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
    Get
      Return _TortenixFormLK
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      _TortenixFormLK = value
    End Set
  End Property

  ''' <summary>
  ''' Follows the same shape as the filtered form list: Nothing while the underlying list is unset,
  ''' otherwise the list passed through FilterLookup under its own key.
  ''' </summary>
  Public ReadOnly Property AvailableResourceCategoryLK() As List(Of LKResourceCategoryViewModel)
    Get
      If ResourceCategoryLK Is Nothing Then Return Nothing
      ' Among the three filtered properties, only the key string and the list type differ.
      Return FilterLookup("ResourceCategory", ResourceCategoryLK)
    End Get
  End Property
  Public Property ResourceCategoryLK() As List(Of LKResourceCategoryViewModel)
    Get
      Return _ResourceCategoryLK
    End Get
    Set(value As List(Of LKResourceCategoryViewModel))
      _ResourceCategoryLK = value
    End Set
  End Property

  ''' <summary>
  ''' Follows the same Nothing-or-filtered rule as the two lists above, under the key "VATCode".
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      If VATCodeLK Is Nothing Then Return Nothing
      Return FilterLookup("VATCode", VATCodeLK)
    End Get
  End Property
  Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      Return _VATCodeLK
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      _VATCodeLK = value
    End Set
  End Property


#End Region

#Region " computed properties "

#Region " ActivityRate_ "


  ''' <summary>
  ''' Reads the description of the linked rate record; the null-conditional access returns Nothing
  ''' when no record is linked. The attribute carries the table and column names and a maximum
  ''' length of 500.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)> Public ReadOnly Property ActivityRate_ActivityRateDsc As String
    Get
      ' In design mode a fixed placeholder text is returned, so the designer can show the field
      ' without a loaded record.
      If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
      Return ActivityRate_ActivityRateLK?.ActivityRateDsc
    End Get
  End Property

  ''' <summary>
  ''' The user hook is keyed by the prefixed name "ActivityRate_ActivityRateDsc", but the language
  ''' lookup fallback uses the unprefixed key "ActivityRateDsc", with "Activity Rate" as its default
  ''' text.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
    Get
      Dim result As String = ""
      ' result starts as an empty string, so a hook that returns True without setting it gives an
      ' empty label.
      If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", result) Then
        result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Hide and Show from the user hook are final. Notspecified hides the field only in read-only
  ''' view mode when it has no value. Any other enum value hides it.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              ' The VB string = operator treats Nothing as "", so when no rate record is linked
              ' the description is Nothing and the field is hidden in read-only mode. An empty
              ' stored description is hidden the same way.
              Return If(ActivityRate_ActivityRateDsc = "", False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Returns the rate type as a one-letter code (MaxLength 1), or Nothing when no rate record is
  ''' linked.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityRateType As String
    Get
      ' The design-mode placeholder "D" shows in the Formatted property as "Pupil Billed Tuition
      ' Charge".
      If Bootstrapper.IsDesignMode Then Return "D"
      Return ActivityRate_ActivityRateLK?.ActivityRateType
    End Get
  End Property

  ''' <summary>
  ''' Unless the user hook supplies the text, the code is mapped to a fixed English description.
  ''' These texts do not go through the language lookup that the labels use.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("ActivityRate_ActivityRateType", result) Then
        ' A missing record and an unknown code both end up as an empty string.
        If ActivityRate_ActivityRateType Is Nothing Then
          result = ""
        Else

          ' For example, "G" gives "Group Membership Charge" and "X" falls to Case Else and gives
          ' "".
          Select Case ActivityRate_ActivityRateType

            Case "D"
              result = "Pupil Billed Tuition Charge"
            Case "G"
              result = "Group Membership Charge"
            Case "H"
              result = "Hire Charge"
            Case "S"
              result = "School Billed Tuition Charge"
            Case "W"
              result = "School Billed Workshop Charge"
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The language fallback key here is "ActivityRateType", with default text "Activity Rate Type".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityRateType", result) Then
        result = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Uses the same decision table as the description field. In read-only mode it tests the raw
  ''' code, not the formatted text, so a stored code with no description is still shown.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              Return If(ActivityRate_ActivityRateType = "", False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Visibility for one choice of the rate type. Unlike the field-level flags, Notspecified always
  ''' shows it, whatever the view mode or current value; only the user hook can hide it.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateType_GroupMembershipCharge".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateType_HireCharge".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateType_IndirectTuitionCharge".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateType_Workshop".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the charge basis as a one-letter code, or Nothing when no rate record is linked.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
    Get
      ' The design-mode placeholder "H" shows in the Formatted property as "Charge per Hour".
      If Bootstrapper.IsDesignMode Then Return "H"
      Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
    End Get
  End Property

  ''' <summary>
  ''' Unless the user hook supplies the text, this maps six codes to fixed texts. For example, "T"
  ''' gives "Charge per Term" and "Y" gives "Charge per Year/Provision"; any other code, or Nothing,
  ''' gives "".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", result) Then
        If ActivityRate_ActivityRateChargeBasis Is Nothing Then
          result = ""
        Else

          Select Case ActivityRate_ActivityRateChargeBasis

            Case "H"
              result = "Charge per Hour"
            Case "M"
              result = "Monthly"
            Case "P"
              result = "Provision"
            Case "S"
              result = "Charge per Session"
            Case "T"
              result = "Charge per Term"
            Case "Y"
              result = "Charge per Year/Provision"
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The language fallback key is "ActivityRateChargeBasis", with default text "Activity Rate
  ''' Charge Basis".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", result) Then
        result = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Hidden in read-only mode only when the code is Nothing or empty; the hook's Hide and Show take
  ''' precedence.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              Return If(ActivityRate_ActivityRateChargeBasis = "", False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Each charge-basis option has its own flag keyed by the field name plus an option suffix.
  ''' Notspecified shows the option unconditionally.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateChargeBasis_Monthly".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateChargeBasis_Provision".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateChargeBasis_SessionRate".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateChargeBasis_TermRate".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityRateChargeBasis_YearRate".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Returns the plan type as a one-letter code, or Nothing when no rate record is linked.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityPlanType As String
    Get
      ' The design-mode placeholder "C" shows in the Formatted property as "Classroom Lesson".
      If Bootstrapper.IsDesignMode Then Return "C"
      Return ActivityRate_ActivityRateLK?.ActivityPlanType
    End Get
  End Property

  ''' <summary>
  ''' The code "U" maps to the text "Undefined", but an unlisted code or a missing record gives an
  ''' empty string, so these two cases look different on screen.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted() As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("ActivityRate_ActivityPlanType", result) Then
        If ActivityRate_ActivityPlanType Is Nothing Then
          result = ""
        Else

          Select Case ActivityRate_ActivityPlanType

            Case "C"
              result = "Classroom Lesson"
            Case "F"
              result = "First Period"
            Case "G"
              result = "Group Lesson"
            Case "I"
              result = "Individual Lesson"
            Case "M"
              result = "Misc"
            Case "S"
              result = "Shared Lesson"
            Case "U"
              result = "Undefined"
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The language fallback key is "ActivityPlanType", with default text "Activity Plan Type".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityPlanType", result) Then
        result = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Hidden in read-only mode when the plan type code is Nothing or empty, unless the hook decides
  ''' otherwise.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              Return If(ActivityRate_ActivityPlanType = "", False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Seven per-option flags follow for the plan type, one for each code listed in the Formatted
  ''' property. Each shows under Notspecified and is hidden only by the hook.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityPlanType_FirstPeriod".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityPlanType_GroupLesson".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityPlanType_IndividualLesson".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityPlanType_Misc".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityPlanType_SharedLesson".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Follows the same per-option rule, keyed "ActivityRate_ActivityPlanType_Undefined".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the rate's duration as an Integer; this numeric field has no MaxLength on its
  ''' attribute and no Formatted property.
  ''' </summary>
  <VSEditor("tblActivityRate", "Duration")> Public ReadOnly Property ActivityRate_Duration As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' If() coalesces the nullable result of ?. to 0, so a missing record and a stored zero both
      ' read as 0.
      Return If(ActivityRate_ActivityRateLK?.Duration, 0)
    End Get
  End Property

  Public ReadOnly Property ActivityRate_Duration_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_Duration", result) Then
        ' Here the language key and default text are the same word, "Duration".
        result = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' In read-only mode, zero is treated as empty.
  ''' </summary>
  Public ReadOnly Property ActivityRate_Duration_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              ' Because of the coalescing above, a record whose duration really is 0 is hidden
              ' just like a missing record.
              Return If(ActivityRate_Duration = 0, False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Returns a Boolean flag; a missing record reads as False through the coalescing If().
  ''' </summary>
  <VSEditor("tblActivityRate", "BandTimeEquivType")> Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(ActivityRate_ActivityRateLK?.BandTimeEquivType, False)
    End Get
  End Property

  Public ReadOnly Property ActivityRate_BandTimeEquivType_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", result) Then
        result = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' This flag cannot be hidden by its value: under Notspecified both view-mode branches return
  ''' True, so only the user hook can hide it.
  ''' </summary>
  Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              ' False is a real value for this field, so read-only mode does not use the
              ' empty-value test that the other fields use.
              Return True '' Boolean can be false
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns a Single, with 1.0 as the design-mode value and 0.0 when no record is linked.
  ''' </summary>
  <VSEditor("tblActivityRate", "ContactTimeEquiv")> Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1.0F
      Return If(ActivityRate_ActivityRateLK?.ContactTimeEquiv, 0.0F)
    End Get
  End Property

  ''' <summary>
  ''' Without a hook value, the number is turned into text by String.Format with no format provider,
  ''' so the current culture decides the decimal separator: 1.5 becomes "1.5" or "1,5".
  ''' </summary>
  Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted() As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("ActivityRate_ContactTimeEquiv", result) Then
        result = String.Format("{0}", ActivityRate_ContactTimeEquiv)
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", result) Then
        result = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Follows the same decision table, with 0.0 counted as empty in read-only mode.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              ' This is an exact comparison, so only a true zero is hidden; a small value such as
              ' 0.001 is still shown.
              Return If(ActivityRate_ContactTimeEquiv = 0.0F, False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Returns an Integer pupil count, 1 in design mode and 0 when no record is linked.
  ''' </summary>
  <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")> Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return If(ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils, 0)
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", result) Then
        ' The language key matches the column name, but the default text "Pupil Number Band" does
        ' not, so a label shown without a translation reads differently from the field name.
        result = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A band value of 0, whether stored or from a missing record, hides the field in read-only mode;
  ''' the hook can still force it either way.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.ReadOnly
              Return If(ActivityRate_ContactTimeBand1Pupils = 0, False, True)
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region

#End Region

End Class
