' Exposes the related event's fields on DiscountCodeViewModel as read-only display values, each
' read live through EventID_EventLK with null-conditional access and a fixed value in design mode.
' Fields come as sets of getters: the raw value, a _Label caption that UserGetLabelDsc may supply
' before the language lookup, sometimes a _Formatted text that UserGetFormattedValue may supply
' before the built-in formatting, and _Visible getters that ask UserCodeCheckVisibility first. The
' getters keep no state, so every read recomputes from EventID_EventLK, ViewMode and those hooks.
' A _Visible getter can read its own value getter, so value and visibility stay consistent within
' one read.
Imports Tortenix.Xperios.ComponentModelExt
Imports Tortenix.Xperios.Core

Partial Public Class DiscountCodeViewModel

  ''' <summary>
  ''' Visibility is settled in a fixed order. A Hide or Show answer from UserCodeCheckVisibility for
  ''' the key wins outright. Only Notspecified falls through to the built-in rule, and any other
  ''' enum value hides the field. The built-in rule hides the field only in View mode when the value
  ''' is empty, so any other ViewMode shows it.
  ''' </summary>
  Public ReadOnly Property EventID_Audience_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_Audience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' In VB a Nothing string compares equal to "", so an unset EventID_Audience and an
            ' empty one both hide the field in View mode.
            If EventID_Audience = "" Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' With no linked event, the ?. gives Nothing for this Guid? instead of throwing. Callers then
  ''' see HasValue False rather than an exception.
  ''' </summary>
  <VSEditor("tblEvent", "ActivitySection")>
  Public ReadOnly Property EventID_ActivitySection As Guid?
    Get
      ' Design mode returns a fixed Guid without reading EventID_EventLK, so HasValue is True and
      ' the field shows in View mode in a designer.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Me.EventID_EventLK?.ActivitySection
    End Get
  End Property

  ''' <summary>
  ''' UserGetLabelDsc gets the first chance at the caption. If it returns True, labelText is
  ''' returned as it stands after the call. Because labelText starts as "", a True result that
  ''' leaves it untouched gives an empty caption. Otherwise the language lookup runs with key
  ''' "ActivitySection" and "Activity Section" as the passed text.
  ''' </summary>
  Public ReadOnly Property EventID_ActivitySection_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_ActivitySection", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_ActivitySection_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Nullable Guid fields are tested with HasValue rather than an empty-string
            ' comparison. A missing event and an unset ActivitySection are both hidden in View
            ' mode.
            If Not EventID_ActivitySection.HasValue Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "ActivityLevel")>
  Public ReadOnly Property EventID_ActivityLevel As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Same read-through as EventID_ActivitySection: Nothing when either EventID_EventLK or its
      ' ActivityLevel is unset.
      Return Me.EventID_EventLK?.ActivityLevel
    End Get
  End Property

  Public ReadOnly Property EventID_ActivityLevel_Label As String
    Get
      Dim labelText As String = ""
      ' The hook key carries the EventID_ prefix while the language key is the bare column name.
      ' Renaming either one changes a different lookup.
      If Not UserGetLabelDsc("EventID_ActivityLevel", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_ActivityLevel_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_ActivityLevel")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Example: in View mode with Notspecified from the hook, an event whose ActivityLevel
            ' is unset hides the field. In any other mode it shows regardless.
            If Not EventID_ActivityLevel.HasValue Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' ?. on a string member yields Nothing, not "", when EventID_EventLK is Nothing. Code that calls
  ''' string methods on this value must allow for that.
  ''' </summary>
  <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
  Public ReadOnly Property EventID_EventCode As String
    Get
      ' Design mode returns literal sample text, so the empty test in EventID_EventCode_Visible
      ' never hides it there.
      If Bootstrapper.IsDesignMode Then Return "(EventCode Value)"
      Return Me.EventID_EventLK?.EventCode
    End Get
  End Property

  Public ReadOnly Property EventID_EventCode_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_EventCode", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_EventCode_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_EventCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Example: with no linked event, EventID_EventCode is Nothing. In VB, Nothing = "" is
            ' True, so in View mode with Notspecified the field is hidden.
            If EventID_EventCode = "" Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' The getter does not apply the attribute's MaxLength; the text is passed through exactly as
  ''' EventID_EventLK holds it.
  ''' </summary>
  <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
  Public ReadOnly Property EventID_MinimumRequirements As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(MinimumRequirements Value)"
      Return Me.EventID_EventLK?.MinimumRequirements
    End Get
  End Property

  Public ReadOnly Property EventID_MinimumRequirements_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_MinimumRequirements", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Only an exactly empty or Nothing value hides the field. A value of spaces alone is
            ' not equal to "" and stays visible in View mode.
            If EventID_MinimumRequirements = "" Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
  Public ReadOnly Property EventID_Instructions As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
      ' Same Nothing-propagating read as EventID_MinimumRequirements. EventID_Instructions_Visible
      ' applies the same empty-string rule to it.
      Return Me.EventID_EventLK?.Instructions
    End Get
  End Property

  Public ReadOnly Property EventID_Instructions_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_Instructions", labelText) Then
        ' Here the language key and the passed text are identical, so the caption matches the key
        ' when the lookup returns its passed text.
        labelText = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_Instructions_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_Instructions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            If EventID_Instructions = "" Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' The If operator replaces the Nothing from a missing EventID_EventLK with 0. A linked event's
  ''' own AgeFrom value is returned as it stands. The Byte result is never Nothing, and design mode
  ''' gives 1.
  ''' </summary>
  <VSEditor("tblEvent", "AgeFrom")>
  Public ReadOnly Property EventID_AgeFrom As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return If(Me.EventID_EventLK?.AgeFrom, CByte(0))
    End Get
  End Property

  Public ReadOnly Property EventID_AgeFrom_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_AgeFrom", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
      End If
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Unlike the string, Guid and money fields, the Notspecified branch here tests neither ViewMode
  ''' nor the value.
  ''' </summary>
  Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_AgeFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The inner Select has only Case Else, so every ViewMode reaches True. An age of 0,
          ' including the 0 from a missing event, still shows in View mode.
          Select Case ViewMode
            Case Else
              isVisible = True
          End Select
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "AgeTo")>
  Public ReadOnly Property EventID_AgeTo As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' Same fallback as EventID_AgeFrom. The getter does not compare the two bounds, so AgeTo can
      ' be lower than AgeFrom here.
      Return If(Me.EventID_EventLK?.AgeTo, CByte(0))
    End Get
  End Property

  Public ReadOnly Property EventID_AgeTo_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_AgeTo", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_AgeTo_Visible As Boolean
    Get
      Dim isVisible As Boolean
      ' Keyed separately from EventID_AgeFrom, so a hook can hide one age bound while the other
      ' still shows.
      Select Case UserCodeCheckVisibility("EventID_AgeTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              isVisible = True
          End Select
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' Non-nullable, so a missing EventID_EventLK yields Guid.Empty rather than Nothing. Its _Visible
  ''' getter does not test the value at all.
  ''' </summary>
  <VSEditor("tblEvent", "ServiceType")>
  Public ReadOnly Property EventID_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(Me.EventID_EventLK?.ServiceType, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property EventID_ServiceType_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_ServiceType", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_ServiceType_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' As with the age fields, any ViewMode shows the field once the hook answers
          ' Notspecified.
          Select Case ViewMode
            Case Else
              isVisible = True
          End Select
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "Cost")>
  Public ReadOnly Property EventID_Cost As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' Missing event maps to 0D. EventID_Cost_Visible treats that 0 the same as a stored zero
      ' cost.
      Return If(Me.EventID_EventLK?.Cost, 0D)
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue may supply the display text. Otherwise {0:c} formats with the current
  ''' culture's currency settings. For example, 1234.5 under en-US gives "$1,234.50", and the
  ''' design-mode value 1 gives "$1.00".
  ''' </summary>
  Public ReadOnly Property EventID_Cost_Formatted As String
    Get
      Dim formattedValue As String = ""
      If Not UserGetFormattedValue("EventID_Cost", formattedValue) Then
        formattedValue = String.Format("{0:c}", EventID_Cost)
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property EventID_Cost_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_Cost", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Cost", "Cost")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_Cost_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' A zero cost and no linked event are both hidden in View mode, because both read as
            ' 0. A negative cost is not 0 and stays visible.
            If EventID_Cost = 0 Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "Deposit")>
  Public ReadOnly Property EventID_Deposit As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' Same 0D fallback as EventID_Cost. The getter does not compare the deposit with the cost.
      Return If(Me.EventID_EventLK?.Deposit, 0D)
    End Get
  End Property

  Public ReadOnly Property EventID_Deposit_Formatted As String
    Get
      Dim formattedValue As String = ""
      If Not UserGetFormattedValue("EventID_Deposit", formattedValue) Then
        ' The same current-culture currency format as EventID_Cost_Formatted, so both amounts
        ' render alike unless a hook overrides one of them.
        formattedValue = String.Format("{0:c}", EventID_Deposit)
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property EventID_Deposit_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_Deposit", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_Deposit_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_Deposit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Decimal equality ignores scale, so a stored 0.00 also counts as 0 and hides the
            ' field in View mode.
            If EventID_Deposit = 0 Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "LeadDelegateCost")>
  Public ReadOnly Property EventID_LeadDelegateCost As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' Missing event gives 0D, which EventID_LeadDelegateCost_Visible then hides in View mode.
      Return If(Me.EventID_EventLK?.LeadDelegateCost, 0D)
    End Get
  End Property

  Public ReadOnly Property EventID_LeadDelegateCost_Formatted As String
    Get
      Dim formattedValue As String = ""
      If Not UserGetFormattedValue("EventID_LeadDelegateCost", formattedValue) Then
        ' Formatted independently of EventID_Cost_Formatted, so a hook can override one amount's
        ' text and leave the other.
        formattedValue = String.Format("{0:c}", EventID_LeadDelegateCost)
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property EventID_LeadDelegateCost_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_LeadDelegateCost", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_LeadDelegateCost_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            If EventID_LeadDelegateCost = 0 Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "AdditionalInformationForm")>
  Public ReadOnly Property EventID_AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when the event or its AdditionalInformationForm is unset.
      ' EventID_AdditionalInformationForm_Visible tests this with HasValue.
      Return Me.EventID_EventLK?.AdditionalInformationForm
    End Get
  End Property

  Public ReadOnly Property EventID_AdditionalInformationForm_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_AdditionalInformationForm", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_AdditionalInformationForm_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Example: an event without a form in View mode, with Notspecified from the hook,
            ' hides the field.
            If Not EventID_AdditionalInformationForm.HasValue Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "Capacity")>
  Public ReadOnly Property EventID_Capacity As Int32
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' The Integer fallback is 0, so a missing event reads as capacity 0.
      Return If(Me.EventID_EventLK?.Capacity, 0)
    End Get
  End Property

  Public ReadOnly Property EventID_Capacity_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_Capacity", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_Capacity_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_Capacity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Capacity 0 or no linked event hides the field in View mode.
            ' EventID_Threshold_Visible applies the same zero test on its own, and neither getter
            ' compares capacity with threshold.
            If EventID_Capacity = 0 Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "Threshold")>
  Public ReadOnly Property EventID_Threshold As Int32
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' Same 0 fallback as EventID_Capacity; design mode returns 1 for both.
      Return If(Me.EventID_EventLK?.Threshold, 0)
    End Get
  End Property

  Public ReadOnly Property EventID_Threshold_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_Threshold", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_Threshold_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_Threshold")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            If EventID_Threshold = 0 Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "OverCapacityOption")>
  Public ReadOnly Property EventID_OverCapacityOption As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' A missing event gives 0, which matches none of the codes that
      ' EventID_OverCapacityOption_Formatted maps.
      Return If(Me.EventID_EventLK?.OverCapacityOption, CByte(0))
    End Get
  End Property

  ''' <summary>
  ''' With no hook text, codes map as 1 to "Dont Allow", 2 to "Allow" and 3 to "Add to waiting
  ''' list". Design mode returns 1, so a designer shows "Dont Allow".
  ''' </summary>
  Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
    Get
      Dim formattedValue As String = ""
      If Not UserGetFormattedValue("EventID_OverCapacityOption", formattedValue) Then
        Select Case EventID_OverCapacityOption
          Case 1
            formattedValue = "Dont Allow"
          Case 2
            formattedValue = "Allow"
          Case 3
            formattedValue = "Add to waiting list"
          Case Else
            ' Any other code, including the 0 from a missing event, yields "".
            formattedValue = ""
        End Select
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property EventID_OverCapacityOption_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_OverCapacityOption", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
      End If
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' With Notspecified the field shows in every ViewMode, so a 0 code whose formatted text is ""
  ''' still shows in View mode.
  ''' </summary>
  Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              isVisible = True
          End Select
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' Each option has its own hook key. With Notspecified it always shows, and it reads neither the
  ''' current EventID_OverCapacityOption nor ViewMode. Hiding the parent key through
  ''' EventID_OverCapacityOption_Visible does not change this result.
  ''' </summary>
  Public ReadOnly Property EventID_OverCapacityOption_DontAllow_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_DontAllow")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          isVisible = True
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  Public ReadOnly Property EventID_OverCapacityOption_Allow_Visible As Boolean
    Get
      Dim isVisible As Boolean
      ' Same rule as the DontAllow option; only the key differs.
      Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_Allow")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          isVisible = True
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  Public ReadOnly Property EventID_OverCapacityOption_AddToWaitingList_Visible As Boolean
    Get
      Dim isVisible As Boolean
      ' The key spells the option as AddToWaitingList, without the spaces used in its formatted
      ' text.
      Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_AddToWaitingList")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          isVisible = True
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "LedgerCode")>
  Public ReadOnly Property EventID_LedgerCode As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Non-nullable like EventID_ServiceType: a missing event yields Guid.Empty rather than
      ' Nothing.
      Return If(Me.EventID_EventLK?.LedgerCode, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property EventID_LedgerCode_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_LedgerCode", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' No value test in the Notspecified branch, so the ledger code shows in every ViewMode.
          Select Case ViewMode
            Case Else
              isVisible = True
          End Select
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
  Public ReadOnly Property EventID_EventStatus As String
    Get
      ' Design mode returns "C", so EventID_EventStatus_Formatted shows "Cancelled" in a designer.
      If Bootstrapper.IsDesignMode Then Return "C"
      Return Me.EventID_EventLK?.EventStatus
    End Get
  End Property

  Public ReadOnly Property EventID_EventStatus_Formatted As String
    Get
      Dim formattedValue As String = ""
      If Not UserGetFormattedValue("EventID_EventStatus", formattedValue) Then
        ' Nothing from a missing event is turned into "" explicitly before the code match.
        If EventID_EventStatus Is Nothing Then
          formattedValue = ""
        Else
          ' Codes map as "C" to "Cancelled", "L" to "Live" and "P" to "Pending"; a code such as
          ' "X" yields "".
          Select Case EventID_EventStatus
            Case "C"
              formattedValue = "Cancelled"
            Case "L"
              formattedValue = "Live"
            Case "P"
              formattedValue = "Pending"
            Case Else
              formattedValue = ""
          End Select
        End If
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property EventID_EventStatus_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("EventID_EventStatus", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
      End If
      Return labelText
    End Get
  End Property

  Public ReadOnly Property EventID_EventStatus_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_EventStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            ' Only an empty or Nothing status hides the field in View mode. An unmapped code like
            ' "X" stays visible even though EventID_EventStatus_Formatted returns "" for it.
            If EventID_EventStatus = "" Then
              isVisible = False
            Else
              isVisible = True
            End If
          Else
            isVisible = True
          End If
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' Like the over-capacity options, each status choice has its own key and shows by default,
  ''' whatever the current status or ViewMode.
  ''' </summary>
  Public ReadOnly Property EventID_EventStatus_Cancelled_Visible As Boolean
    Get
      Dim isVisible As Boolean
      Select Case UserCodeCheckVisibility("EventID_EventStatus_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          isVisible = True
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  Public ReadOnly Property EventID_EventStatus_Live_Visible As Boolean
    Get
      Dim isVisible As Boolean
      ' Same rule keyed for the Live choice.
      Select Case UserCodeCheckVisibility("EventID_EventStatus_Live")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          isVisible = True
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  Public ReadOnly Property EventID_EventStatus_Pending_Visible As Boolean
    Get
      Dim isVisible As Boolean
      ' Same rule keyed for the Pending choice.
      Select Case UserCodeCheckVisibility("EventID_EventStatus_Pending")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          isVisible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          isVisible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          isVisible = True
        Case Else
          isVisible = False
      End Select
      Return isVisible
    End Get
  End Property

  ''' <summary>
  ''' Cancellation Reason for an Event if Event Status is Cancelled
  ''' </summary>
  <VSEditor("tblEvent", "ActivityCancelReason")>
  Public ReadOnly Property EventID_ActivityCancelReason As Guid?
    Get
      ' Design mode returns a fixed Guid without reading EventID_EventLK.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returned as EventID_EventLK holds it, whatever EventID_EventStatus is. It is Nothing when
      ' there is no linked event.
      Return Me.EventID_EventLK?.ActivityCancelReason
    End Get
  End Property

  Public ReadOnly Property EventID_ActivityCancelReason_Label As String
    Get
      Dim labelText As String = ""
      ' Same hook-then-language-lookup order as the other captions, with key
      ' "ActivityCancelReason".
      If Not UserGetLabelDsc("EventID_ActivityCancelReason", labelText) Then
        labelText = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
      End If
      Return labelText
    End Get
  End Property

End Class
