' Exposes fields of the audition record reached through Audition_AuditionLK as read-only
' properties of this card, and recomputes each one on every read without storing anything. For
' most fields there are three properties. A value property reads through Audition_AuditionLK, or
' returns a fixed sample in design mode. A Label property asks UserGetLabelDsc first and falls
' back to EnsembleViewModel.GetTextString. A Visible property combines UserCodeCheckVisibility,
' the view mode and an empty test on the value. Cost, AuditionStatus and the three dates also have
' a Formatted property, which lets UserGetFormattedValue answer first and otherwise applies a
' culture format or a code mapping. The Visible and Formatted properties read the value
' properties, so changing a design-mode sample or a field's type changes what they show.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class DiscountCodeViewModel
  Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

  

  '***************************************************************************************************************
  '** Start of model processing
  '***************************************************************************************************************


  <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
  Public ReadOnly Property Audition_Audience As System.String
    Get
      ' In design mode this returns a fixed sample, so the card can be drawn without reading the
      ' linked audition. Every value property below opens with the same guard before it touches
      ' Audition_AuditionLK.
      If Bootstrapper.isDesignMode = True Then Return "(Audience Value)"

      ' The null-conditional "?." gives Nothing for a string when no audition is linked, instead
      ' of throwing.
      Return Audition_AuditionLK?.Audience

    End Get

  End Property


  ''' <summary>
  ''' Every field's Label property follows this same pattern; only the hook key, the text key and
  ''' the default text change from field to field.
  ''' </summary>
  Public ReadOnly Property Audition_Audience_Label As System.String
    Get
      ' The label properties have no design-mode guard, so the hook and the text lookup both run
      ' in the designer as well.
      Dim labelValue As String = ""
      ' The user hook decides the label first. Only when it returns False is the text looked up by
      ' key, and the second argument is the default text for that key. When the hook returns True,
      ' whatever labelValue holds afterwards is returned, even "".
      If UserGetLabelDsc("Audition_Audience", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("Audience", "Audience")

      ' No trimming or second fallback is applied, so a label supplied by the hook reaches the
      ' card exactly as written.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Worked out on every read: the visibility hook is called each time, and under HideIfEmpty the
  ''' value property is read again, design-mode guard included.
  ''' </summary>
  Public ReadOnly Property Audition_Audience_Visible As System.Boolean
    Get

      ' DoNotCheck hides the field exactly as HideAlways does. Only ShowAlways, or HideIfEmpty
      ' with a value present or in Create/Edit mode, shows it.
      Select Case UserCodeCheckVisibility("Audition_Audience")
        ' DoNotCheck and HideAlways return at once, so the value property is never read for them
        ' and the view mode is not consulted.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        ' ShowAlways shows the field in every view mode, even when the value is empty or no
        ' audition is linked.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Only this case reads the value property, so only HideIfEmpty triggers a read through
        ' Audition_AuditionLK from a Visible getter.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' In Create or Edit mode HideIfEmpty always shows the field, so an empty value stays on
          ' the card; the empty test runs only in other view modes. VB string "=" treats Nothing
          ' as equal to "", so a missing linked audition (Audience is Nothing) and blank text both
          ' hide the field.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit short-circuit the OrElse, so the Audience value is not read in those
            ' modes.
            Return True
          ElseIf Me.Audition_Audience = "" Then
            ' In any other mode, an Audience of "" or Nothing lands here and hides the field.
            Return False
          Else
            ' In any other mode, an Audience of "Adults", or even a single space, is not equal to
            ' "", so the field shows.
            Return True
          End If

      End Select

      ' Reached only when the hook returns a CheckVisibilityEnum value that none of the four cases
      ' cover. The message calls UserCodeCheckVisibility a second time, so the value it reports
      ' comes from that second call, not from the one that fell through the Select.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_Audience_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_Audience")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "ActivitySection")>
  Public ReadOnly Property Audition_ActivitySection As System.Guid?
    Get
      ' The design-mode sample is a Guid with a value, so under HideIfEmpty the designer shows
      ' this field outside Create and Edit. The text is parsed again on every read.
      If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' The result is Guid?, so the null-conditional simply passes Nothing through when no
      ' audition is linked.
      Return Audition_AuditionLK?.ActivitySection

    End Get

  End Property


  ''' <summary>
  ''' Label for ActivitySection, built by the same hook-then-lookup order as the other labels.
  ''' </summary>
  Public ReadOnly Property Audition_ActivitySection_Label As System.String
    Get
      ' Holds whatever the hook leaves in it; the text lookup overwrites it only when the hook
      ' returns False.
      Dim labelValue As String = ""
      ' The hook is keyed by the prefixed property name "Audition_ActivitySection", while the text
      ' lookup uses the bare field key "ActivitySection" with "Activity Section" as its default.
      If UserGetLabelDsc("Audition_ActivitySection", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")

      ' The result is "" only if the hook returns True and leaves the value empty.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Decides on every read whether ActivitySection appears on the card, with the same case order as
  ''' the other Visible properties.
  ''' </summary>
  Public ReadOnly Property Audition_ActivitySection_Visible As System.Boolean
    Get

      ' The hook receives the full property name, which is the same string the exception message
      ' below repeats.
      Select Case UserCodeCheckVisibility("Audition_ActivitySection")
        ' DoNotCheck is grouped with HideAlways, not with ShowAlways, so an unconfigured hook
        ' hides the field.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' This branch is the only one that depends on the data rather than on the hook alone.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' ActivitySection is a Guid?, so only a missing value hides the field. Any Guid that has
          ' a value counts as present.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit always show the field, so the user can fill in an empty
            ' ActivitySection.
            Return True
          ElseIf Me.Audition_ActivitySection Is Nothing Then
            ' Only a Guid? with no value reaches this line; a Guid with any value, whatever its
            ' contents, is taken as present.
            Return False
          Else
            ' Shown whenever ActivitySection holds a Guid outside Create and Edit.
            Return True
          End If

      End Select

      ' Interpolating the enum turns it into text, so a value that is not a named member appears
      ' as its number.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_ActivitySection_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_ActivitySection")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "ActivityLevel")>
  Public ReadOnly Property Audition_ActivityLevel As System.Guid?
    Get
      ' Fixed sample Guid for the designer. It has a value, so HideIfEmpty keeps the field visible
      ' there.
      If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Passes Nothing through as the Guid? result when no audition is linked.
      Return Audition_AuditionLK?.ActivityLevel

    End Get

  End Property


  ''' <summary>
  ''' Label for ActivityLevel: the hook result if it returns True, otherwise the localized text.
  ''' </summary>
  Public ReadOnly Property Audition_ActivityLevel_Label As System.String
    Get
      ' Must start as a String because it serves both as the hook's output and as the return
      ' value.
      Dim labelValue As String = ""
      ' Text key "ActivityLevel" with default "Activity Level"; the hook key keeps the Audition_
      ' prefix.
      If UserGetLabelDsc("Audition_ActivityLevel", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")

      ' Returned without change.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of ActivityLevel. The hook is called again on every read, so its answer can change
  ''' between reads.
  ''' </summary>
  Public ReadOnly Property Audition_ActivityLevel_Visible As System.Boolean
    Get

      ' The hook key matches this property's name without the _Visible suffix.
      Select Case UserCodeCheckVisibility("Audition_ActivityLevel")
        ' DoNotCheck hides the field here as well.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' The only case that reads Audition_ActivityLevel.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' ActivityLevel is a Guid?; the field hides only when it has no value, including when no
          ' audition is linked.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown in Create and Edit whatever the level holds.
            Return True
          ElseIf Me.Audition_ActivityLevel Is Nothing Then
            ' Hidden outside Create and Edit when the level has no value.
            Return False
          Else
            ' Any level that has a value shows.
            Return True
          End If

      End Select

      ' Thrown only when the hook returns a value that none of the four cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_ActivityLevel_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_ActivityLevel")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
  Public ReadOnly Property Audition_MinimumRequirements As System.String
    Get
      ' The sample is non-empty text, so HideIfEmpty shows this field in the designer.
      If Bootstrapper.isDesignMode = True Then Return "(MinimumRequirements Value)"

      ' Gives Nothing when no audition is linked; the Visible test below treats that the same as
      ' "".
      Return Audition_AuditionLK?.MinimumRequirements

    End Get

  End Property


  ''' <summary>
  ''' Label for MinimumRequirements, built in the usual hook-then-text order.
  ''' </summary>
  Public ReadOnly Property Audition_MinimumRequirements_Label As System.String
    Get
      ' Stays "" if the hook returns True without assigning anything.
      Dim labelValue As String = ""
      ' The default text "Minimum Requirements" is used when the text store has no entry for the
      ' key "MinimumRequirements".
      If UserGetLabelDsc("Audition_MinimumRequirements", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of MinimumRequirements on the card.
  ''' </summary>
  Public ReadOnly Property Audition_MinimumRequirements_Visible As System.Boolean
    Get

      ' Keyed by "Audition_MinimumRequirements".
      Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")
        ' Hidden without reading the value.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' The empty test below uses VB string equality, not a length check.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' A MinimumRequirements value of Nothing and one of "" both count as empty here.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit show the field even when it is blank.
            Return True
          ElseIf Me.Audition_MinimumRequirements = "" Then
            ' Hidden when the text is "" or Nothing; a value made only of spaces is not equal to
            ' "" and still shows.
            Return False
          Else
            ' Shown for any other text.
            Return True
          End If

      End Select

      ' The message names this property so that a hook fault can be traced to it.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_MinimumRequirements_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_MinimumRequirements")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
  Public ReadOnly Property Audition_Instructions As System.String
    Get
      ' Non-empty sample text, so the designer shows the field under HideIfEmpty.
      If Bootstrapper.isDesignMode = True Then Return "(Instructions Value)"

      ' Nothing when no audition is linked.
      Return Audition_AuditionLK?.Instructions

    End Get

  End Property


  ''' <summary>
  ''' Label for Instructions; here the text key and the default text are the same word.
  ''' </summary>
  Public ReadOnly Property Audition_Instructions_Label As System.String
    Get
      ' Output slot for the hook and also the return value.
      Dim labelValue As String = ""
      ' Falls back to GetTextString only when the hook returns False.
      If UserGetLabelDsc("Audition_Instructions", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("Instructions", "Instructions")

      ' Returned without change.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of Instructions.
  ''' </summary>
  Public ReadOnly Property Audition_Instructions_Visible As System.Boolean
    Get

      ' The hook is asked first, on every read.
      Select Case UserCodeCheckVisibility("Audition_Instructions")
        ' Hidden without reading Instructions.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Data-dependent case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' An Instructions value of Nothing and one of "" both hide the field outside Create and
          ' Edit.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Always shown while creating or editing.
            Return True
          ElseIf Me.Audition_Instructions = "" Then
            ' Example outside Create and Edit: Instructions of "" gives False.
            Return False
          Else
            ' Example: "Bring shoes" gives True.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_Instructions_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_Instructions")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "AgeFrom")>
  Public ReadOnly Property Audition_AgeFrom As System.Byte
    Get
      ' The integer literal 1 becomes the Byte returned in design mode.
      If Bootstrapper.isDesignMode = True Then Return 1

      ' Read from the linked audition on each call, independently of AgeTo.
      Return Audition_AuditionLK?.AgeFrom

    End Get

  End Property


  ''' <summary>
  ''' Label for AgeFrom.
  ''' </summary>
  Public ReadOnly Property Audition_AgeFrom_Label As System.String
    Get
      ' Holds the hook's label if the hook supplies one.
      Dim labelValue As String = ""
      ' Text key "AgeFrom", default text "Age From".
      If UserGetLabelDsc("Audition_AgeFrom", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("AgeFrom", "Age From")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of AgeFrom. Because the HideIfEmpty branch never reads the value, this getter never
  ''' touches Audition_AuditionLK.
  ''' </summary>
  Public ReadOnly Property Audition_AgeFrom_Visible As System.Boolean
    Get

      ' Keyed by "Audition_AgeFrom".
      Select Case UserCodeCheckVisibility("Audition_AgeFrom")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Both branches below return True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' AgeFrom is a Byte and has no empty state, so HideIfEmpty has no value test here and
          ' behaves like ShowAlways. A stored age of 0 still shows.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown in Create and Edit.
            Return True
          Else
            ' Shown in every other mode too, whatever the age.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_AgeFrom_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_AgeFrom")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "AgeTo")>
  Public ReadOnly Property Audition_AgeTo As System.Byte
    Get
      ' Design-mode sample age of 1, converted to Byte.
      If Bootstrapper.isDesignMode = True Then Return 1

      ' Read separately from AgeFrom; this class makes no comparison between the two ages.
      Return Audition_AuditionLK?.AgeTo

    End Get

  End Property


  ''' <summary>
  ''' Label for AgeTo.
  ''' </summary>
  Public ReadOnly Property Audition_AgeTo_Label As System.String
    Get
      ' Default "" before the hook runs.
      Dim labelValue As String = ""
      ' Text key "AgeTo", default text "Age To".
      If UserGetLabelDsc("Audition_AgeTo", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("AgeTo", "Age To")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of AgeTo. The HideIfEmpty branch does not read the value.
  ''' </summary>
  Public ReadOnly Property Audition_AgeTo_Visible As System.Boolean
    Get

      ' Keyed by "Audition_AgeTo".
      Select Case UserCodeCheckVisibility("Audition_AgeTo")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Same outcome as ShowAlways, since both branches return True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' AgeTo is a Byte, so HideIfEmpty acts like ShowAlways here; 0 is shown, not hidden.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit.
            Return True
          Else
            ' Any other mode.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_AgeTo_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_AgeTo")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "Cost")>
  Public ReadOnly Property Audition_Cost As System.Decimal
    Get
      ' The design-mode Cost of 1 is not 0, so HideIfEmpty shows it, and the Formatted property
      ' renders it in the current culture's currency format.
      If Bootstrapper.isDesignMode = True Then Return 1

      ' Read from the linked audition on each call.
      Return Audition_AuditionLK?.Cost

    End Get

  End Property


  ''' <summary>
  ''' Cost as currency text. The user hook can supply the text; otherwise the standard currency
  ''' format is applied.
  ''' </summary>
  Public ReadOnly Property Audition_Cost_Formatted As System.String
    Get
      ' Stays "" only if the hook returns True without writing a value.
      Dim formattedValue As String = ""
      ' "{0:c}" with no provider formats with the current culture, not with the UI culture that
      ' the dates use. For example, 12.5 becomes "£12.50" under en-GB and "$12.50" under en-US.
      If UserGetFormattedValue("Audition_Cost", formattedValue) = False Then formattedValue = String.Format("{0:c}", Audition_Cost)

      ' Either the hook's text or the currency string.
      Return formattedValue

    End Get

  End Property


  ''' <summary>
  ''' Label for Cost.
  ''' </summary>
  Public ReadOnly Property Audition_Cost_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key and default text are both "Cost".
      If UserGetLabelDsc("Audition_Cost", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("Cost", "Cost")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of Cost. A zero amount is the only empty state.
  ''' </summary>
  Public ReadOnly Property Audition_Cost_Visible As System.Boolean
    Get

      ' Keyed by "Audition_Cost".
      Select Case UserCodeCheckVisibility("Audition_Cost")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Compares the Decimal value with 0.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' A Cost of exactly 0 counts as empty and hides outside Create and Edit. The Decimal
          ' compare is exact, so 0.00 also hides, while -5 or 0.01 shows.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing, even at zero.
            Return True
          ElseIf Me.Audition_Cost = 0 Then
            ' Outside Create and Edit, a Cost of 0 hides the field.
            Return False
          Else
            ' Outside Create and Edit, a Cost of 12.5 or -5 shows the field.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_Cost_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_Cost")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "LedgerCode")>
  Public ReadOnly Property Audition_LedgerCode As System.Guid
    Get
      ' Fixed sample Guid used in design mode.
      If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Read from the linked audition and returned as a plain Guid.
      Return Audition_AuditionLK?.LedgerCode

    End Get

  End Property


  ''' <summary>
  ''' Label for LedgerCode.
  ''' </summary>
  Public ReadOnly Property Audition_LedgerCode_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "LedgerCode", default text "Ledger Code".
      If UserGetLabelDsc("Audition_LedgerCode", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of LedgerCode. Here HideIfEmpty never reads the value.
  ''' </summary>
  Public ReadOnly Property Audition_LedgerCode_Visible As System.Boolean
    Get

      ' Keyed by "Audition_LedgerCode".
      Select Case UserCodeCheckVisibility("Audition_LedgerCode")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Both branches below give True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' LedgerCode is a non-nullable Guid, so there is no empty test and HideIfEmpty shows the
          ' field in every view mode.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit.
            Return True
          Else
            ' Every other mode.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_LedgerCode_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_LedgerCode")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
  Public ReadOnly Property Audition_AuditionStatus As System.String
    Get
      ' The design-mode sample is "L", so the formatted status reads "Live" in the designer.
      If Bootstrapper.isDesignMode = True Then Return "L"

      ' The raw status code, or Nothing when no audition is linked. Nothing and "" are both hidden
      ' by the Visible property.
      Return Audition_AuditionLK?.AuditionStatus

    End Get

  End Property


  ''' <summary>
  ''' Maps the status code to display text unless the hook supplies its own.
  ''' </summary>
  Public ReadOnly Property Audition_AuditionStatus_Formatted As System.String
    Get
      ' Remains "" when the hook returns True without assigning a value.
      Dim formattedValue As String = ""
      ' If the hook declines, the one-letter code is mapped here: "L" gives "Live", "P" gives
      ' "Pending", and Nothing or any other code gives "".
      If UserGetFormattedValue("Audition_AuditionStatus", formattedValue) = False Then
        ' A missing code produces "" before any mapping is tried.
        If Audition_AuditionStatus Is Nothing Then
          formattedValue = ""
        Else
          ' The whole code string is matched, so "L" gives "Live" and "LP" falls to Case Else and
          ' gives "".
          Select Case Audition_AuditionStatus
            ' Live status.
            Case "L" : formattedValue = "Live"
            ' Pending status.
            Case "P" : formattedValue = "Pending"
            ' Any other code gives empty text, although the Visible property still shows the field
            ' because it tests the raw code.
            Case Else : formattedValue = ""
          End Select
        End If
      End If

      ' Either the hook's text or the mapped status.
      Return formattedValue

    End Get

  End Property


  ''' <summary>
  ''' Label for AuditionStatus.
  ''' </summary>
  Public ReadOnly Property Audition_AuditionStatus_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "AuditionStatus", default text "Audition Status".
      If UserGetLabelDsc("Audition_AuditionStatus", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("AuditionStatus", "Audition Status")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of AuditionStatus, based on the raw code.
  ''' </summary>
  Public ReadOnly Property Audition_AuditionStatus_Visible As System.Boolean
    Get

      ' Keyed by "Audition_AuditionStatus".
      Select Case UserCodeCheckVisibility("Audition_AuditionStatus")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Data-dependent case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' Visibility tests the raw code, not the formatted text. An unmapped code such as "X"
          ' therefore shows the field with an empty formatted value.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown in Create and Edit.
            Return True
          ElseIf Me.Audition_AuditionStatus = "" Then
            ' A code of "" or Nothing hides the field outside Create and Edit.
            Return False
          Else
            ' Codes such as "L", "P" or "X" show it.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_AuditionStatus_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_AuditionStatus")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "VATCode")>
  Public ReadOnly Property Audition_VATCode As System.Guid
    Get
      ' Fixed sample Guid used in design mode.
      If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Read from the linked audition as a plain Guid.
      Return Audition_AuditionLK?.VATCode

    End Get

  End Property


  ''' <summary>
  ''' Label for VATCode.
  ''' </summary>
  Public ReadOnly Property Audition_VATCode_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Unlike most defaults here, the fallback text is the key itself with no space added.
      If UserGetLabelDsc("Audition_VATCode", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("VATCode", "VATCode")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of VATCode. Here HideIfEmpty never reads the value.
  ''' </summary>
  Public ReadOnly Property Audition_VATCode_Visible As System.Boolean
    Get

      ' Keyed by "Audition_VATCode".
      Select Case UserCodeCheckVisibility("Audition_VATCode")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Both branches below give True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' VATCode is a non-nullable Guid, so there is no empty test and HideIfEmpty always shows
          ' it.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit.
            Return True
          Else
            ' Every other mode.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_VATCode_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_VATCode")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "AdditionalInformationForm")>
  Public ReadOnly Property Audition_AdditionalInformationForm As System.Guid?
    Get
      ' Sample Guid with a value, so the designer shows the field under HideIfEmpty.
      If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Nothing when the audition is missing or its form reference has no value.
      Return Audition_AuditionLK?.AdditionalInformationForm

    End Get

  End Property


  ''' <summary>
  ''' Label for AdditionalInformationForm.
  ''' </summary>
  Public ReadOnly Property Audition_AdditionalInformationForm_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "AdditionalInformationForm", default text "Additional Information Form".
      If UserGetLabelDsc("Audition_AdditionalInformationForm", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of AdditionalInformationForm.
  ''' </summary>
  Public ReadOnly Property Audition_AdditionalInformationForm_Visible As System.Boolean
    Get

      ' Keyed by "Audition_AdditionalInformationForm".
      Select Case UserCodeCheckVisibility("Audition_AdditionalInformationForm")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' The value is read only in this case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' Hidden only when the form reference has no value.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing.
            Return True
          ElseIf Me.Audition_AdditionalInformationForm Is Nothing Then
            ' No form reference outside Create and Edit hides the field.
            Return False
          Else
            ' Any form reference shows it.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_AdditionalInformationForm_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_AdditionalInformationForm")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "EvidenceRequired")>
  Public ReadOnly Property Audition_EvidenceRequired As System.Boolean
    Get
      ' The designer sample is False; the field still shows because Visible has no Boolean empty
      ' test.
      If Bootstrapper.isDesignMode = True Then Return False

      ' Read from the linked audition on each call.
      Return Audition_AuditionLK?.EvidenceRequired

    End Get

  End Property


  ''' <summary>
  ''' Label for EvidenceRequired.
  ''' </summary>
  Public ReadOnly Property Audition_EvidenceRequired_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "EvidenceRequired", default text "Evidence Required".
      If UserGetLabelDsc("Audition_EvidenceRequired", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("EvidenceRequired", "Evidence Required")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of EvidenceRequired. Here HideIfEmpty never reads the value.
  ''' </summary>
  Public ReadOnly Property Audition_EvidenceRequired_Visible As System.Boolean
    Get

      ' Keyed by "Audition_EvidenceRequired".
      Select Case UserCodeCheckVisibility("Audition_EvidenceRequired")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Both branches below give True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' EvidenceRequired is a Boolean, so False is not treated as empty; HideIfEmpty always
          ' shows it.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit.
            Return True
          Else
            ' Every other mode.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_EvidenceRequired_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_EvidenceRequired")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
  Public ReadOnly Property Audition_EvidenceDsc As System.String
    Get
      ' Non-empty sample text, so the designer shows the field.
      If Bootstrapper.isDesignMode = True Then Return "(EvidenceDsc Value)"

      ' Nothing when no audition is linked; hidden outside Create and Edit under HideIfEmpty.
      Return Audition_AuditionLK?.EvidenceDsc

    End Get

  End Property


  ''' <summary>
  ''' Label for EvidenceDsc.
  ''' </summary>
  Public ReadOnly Property Audition_EvidenceDsc_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' The text key is "EvidenceDsc", but the default text is just "Evidence".
      If UserGetLabelDsc("Audition_EvidenceDsc", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("EvidenceDsc", "Evidence")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of EvidenceDsc.
  ''' </summary>
  Public ReadOnly Property Audition_EvidenceDsc_Visible As System.Boolean
    Get

      ' Keyed by "Audition_EvidenceDsc".
      Select Case UserCodeCheckVisibility("Audition_EvidenceDsc")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' The text is read only here.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' An EvidenceDsc value of Nothing and one of "" both hide the field outside Create and
          ' Edit.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing.
            Return True
          ElseIf Me.Audition_EvidenceDsc = "" Then
            ' Example: an EvidenceDsc of "" in any other mode gives False.
            Return False
          Else
            ' Any non-empty description shows.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_EvidenceDsc_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_EvidenceDsc")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "RequestExperience")>
  Public ReadOnly Property Audition_RequestExperience As System.Boolean
    Get
      ' Design-mode sample False.
      If Bootstrapper.isDesignMode = True Then Return False

      ' Read from the linked audition on each call.
      Return Audition_AuditionLK?.RequestExperience

    End Get

  End Property


  ''' <summary>
  ''' Label for RequestExperience.
  ''' </summary>
  Public ReadOnly Property Audition_RequestExperience_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "RequestExperience", default text "Request Experience".
      If UserGetLabelDsc("Audition_RequestExperience", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("RequestExperience", "Request Experience")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of RequestExperience. Here HideIfEmpty never reads the value.
  ''' </summary>
  Public ReadOnly Property Audition_RequestExperience_Visible As System.Boolean
    Get

      ' Keyed by "Audition_RequestExperience".
      Select Case UserCodeCheckVisibility("Audition_RequestExperience")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Both branches below give True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' RequestExperience is a Boolean; False still shows under HideIfEmpty.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit.
            Return True
          Else
            ' Every other mode.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_RequestExperience_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_RequestExperience")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "RequestReason")>
  Public ReadOnly Property Audition_RequestReason As System.Boolean
    Get
      ' Design-mode sample False.
      If Bootstrapper.isDesignMode = True Then Return False

      ' Read from the linked audition on each call.
      Return Audition_AuditionLK?.RequestReason

    End Get

  End Property


  ''' <summary>
  ''' Label for RequestReason.
  ''' </summary>
  Public ReadOnly Property Audition_RequestReason_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "RequestReason", default text "Request Reason".
      If UserGetLabelDsc("Audition_RequestReason", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("RequestReason", "Request Reason")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of RequestReason. Here HideIfEmpty never reads the value.
  ''' </summary>
  Public ReadOnly Property Audition_RequestReason_Visible As System.Boolean
    Get

      ' Keyed by "Audition_RequestReason".
      Select Case UserCodeCheckVisibility("Audition_RequestReason")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Both branches below give True.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' RequestReason is a Boolean; False still shows under HideIfEmpty.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Create and Edit.
            Return True
          Else
            ' Every other mode.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_RequestReason_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_RequestReason")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "OpenDate")>
  Public ReadOnly Property Audition_OpenDate As System.DateTime
    Get
      ' The sample text is converted to a DateTime on return. It is not the DateTime default, so
      ' HideIfEmpty shows the date in the designer.
      If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

      ' Read from the linked audition on each call.
      Return Audition_AuditionLK?.OpenDate

    End Get

  End Property


  ''' <summary>
  ''' OpenDate as short display text, unless the hook supplies its own.
  ''' </summary>
  Public ReadOnly Property Audition_OpenDate_Formatted As System.String
    Get
      ' Stays "" only if the hook returns True without assigning a value.
      Dim formattedValue As String = ""
      ' With the UI culture, the day and year are two digits each and the month is that culture's
      ' abbreviated name. A non-nullable date is always formatted, even when it holds the default
      ' value; only the Visible property hides an unset date.
      If UserGetFormattedValue("Audition_OpenDate", formattedValue) = False Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_OpenDate)

      ' Under an English UI culture the design sample comes out as "01-Jan-00".
      Return formattedValue

    End Get

  End Property


  ''' <summary>
  ''' Label for OpenDate.
  ''' </summary>
  Public ReadOnly Property Audition_OpenDate_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "OpenDate", default text "Open Date".
      If UserGetLabelDsc("Audition_OpenDate", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("OpenDate", "Open Date")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of OpenDate.
  ''' </summary>
  Public ReadOnly Property Audition_OpenDate_Visible As System.Boolean
    Get

      ' Keyed by "Audition_OpenDate".
      Select Case UserCodeCheckVisibility("Audition_OpenDate")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' The date is read only in this case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' Comparing a DateTime with Nothing compares it with the type's default value, so only
          ' an unset OpenDate hides the field.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing.
            Return True
          ElseIf Me.Audition_OpenDate = Nothing Then
            ' An OpenDate equal to the DateTime default hides the field outside Create and Edit.
            Return False
          Else
            ' Any other date shows.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_OpenDate_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_OpenDate")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "CloseDate")>
  Public ReadOnly Property Audition_CloseDate As System.DateTime
    Get
      ' Design sample converted from text; it differs from the DateTime default.
      If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

      ' Read from the linked audition on each call.
      Return Audition_AuditionLK?.CloseDate

    End Get

  End Property


  ''' <summary>
  ''' CloseDate as short display text, unless the hook supplies its own.
  ''' </summary>
  Public ReadOnly Property Audition_CloseDate_Formatted As System.String
    Get
      ' Stays "" only if the hook returns True without assigning a value.
      Dim formattedValue As String = ""
      ' Formatted the same way as OpenDate: UI culture, two-digit day and year, abbreviated month
      ' name.
      If UserGetFormattedValue("Audition_CloseDate", formattedValue) = False Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CloseDate)

      ' Either the hook's text or the "dd-MMM-yy" form.
      Return formattedValue

    End Get

  End Property


  ''' <summary>
  ''' Label for CloseDate.
  ''' </summary>
  Public ReadOnly Property Audition_CloseDate_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "CloseDate", default text "Close Date".
      If UserGetLabelDsc("Audition_CloseDate", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("CloseDate", "Close Date")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of CloseDate.
  ''' </summary>
  Public ReadOnly Property Audition_CloseDate_Visible As System.Boolean
    Get

      ' Keyed by "Audition_CloseDate".
      Select Case UserCodeCheckVisibility("Audition_CloseDate")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Data-dependent case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' As with OpenDate, only a CloseDate equal to the DateTime default counts as empty.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing.
            Return True
          ElseIf Me.Audition_CloseDate = Nothing Then
            ' Hidden outside Create and Edit.
            Return False
          Else
            ' Any date other than the default shows.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_CloseDate_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_CloseDate")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "CourseStartDate")>
  Public ReadOnly Property Audition_CourseStartDate As System.DateTime?
    Get
      ' The sample string is converted implicitly to the DateTime? return type.
      If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

      ' The null-conditional passes Nothing through, which suits the DateTime? result.
      Return Audition_AuditionLK?.CourseStartDate

    End Get

  End Property


  ''' <summary>
  ''' Formatted start date, or "" when it has no value.
  ''' </summary>
  Public ReadOnly Property Audition_CourseStartDate_Formatted As System.String
    Get
      ' Remains "" when the hook declines and the date has no value.
      Dim formattedValue As String = ""
      ' The HasValue test runs only when the hook returns False. A start date with no value then
      ' leaves formattedValue as "", not a formatted default date.
      If UserGetFormattedValue("Audition_CourseStartDate", formattedValue) = False Then If Audition_CourseStartDate.HasValue = True Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CourseStartDate)

      ' Either the hook's text, the formatted date or "".
      Return formattedValue

    End Get

  End Property


  ''' <summary>
  ''' Label for CourseStartDate.
  ''' </summary>
  Public ReadOnly Property Audition_CourseStartDate_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "CourseStartDate", default text "Course Start Date".
      If UserGetLabelDsc("Audition_CourseStartDate", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("CourseStartDate", "Course Start Date")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of CourseStartDate.
  ''' </summary>
  Public ReadOnly Property Audition_CourseStartDate_Visible As System.Boolean
    Get

      ' Keyed by "Audition_CourseStartDate".
      Select Case UserCodeCheckVisibility("Audition_CourseStartDate")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' The date is read only in this case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' CourseStartDate is nullable, so it counts as empty only when it has no value, unlike
          ' the two dates above, which compare with the default.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing.
            Return True
          ElseIf Me.Audition_CourseStartDate Is Nothing Then
            ' A start date with no value, including one from a missing audition, hides the field.
            Return False
          Else
            ' Any start date with a value shows.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_CourseStartDate_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_CourseStartDate")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "AuditionResultForm")>
  Public ReadOnly Property Audition_AuditionResultForm As System.Guid?
    Get
      ' Sample Guid with a value, so the designer shows the field under HideIfEmpty.
      If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Nothing when the audition is missing or has no result form.
      Return Audition_AuditionLK?.AuditionResultForm

    End Get

  End Property


  ''' <summary>
  ''' Label for AuditionResultForm.
  ''' </summary>
  Public ReadOnly Property Audition_AuditionResultForm_Label As System.String
    Get
      ' Hook output slot.
      Dim labelValue As String = ""
      ' Text key "AuditionResultForm", default text "Audition Result Form".
      If UserGetLabelDsc("Audition_AuditionResultForm", labelValue) = False Then labelValue = EnsembleViewModel.GetTextString("AuditionResultForm", "Audition Result Form")

      ' Returned as is.
      Return labelValue

    End Get

  End Property


  ''' <summary>
  ''' Visibility of AuditionResultForm.
  ''' </summary>
  Public ReadOnly Property Audition_AuditionResultForm_Visible As System.Boolean
    Get

      ' Keyed by "Audition_AuditionResultForm".
      Select Case UserCodeCheckVisibility("Audition_AuditionResultForm")
        ' Hidden for DoNotCheck.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
        ' Data-dependent case.
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          ' Hidden only when the result form reference has no value.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create OrElse Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
            ' Shown while creating or editing.
            Return True
          ElseIf Me.Audition_AuditionResultForm Is Nothing Then
            ' No result form outside Create and Edit hides the field.
            Return False
          Else
            ' Any result form reference shows it.
            Return True
          End If

      End Select

      ' Fallback for a hook value that none of the cases above handles.
      Throw New Exception($"Tortenix.ViewModels.DiscountCodeViewModel.Audition_AuditionResultForm_Visible: Invalid value of [{UserCodeCheckVisibility("Audition_AuditionResultForm")}] returned to user code processing.")

    End Get

  End Property


  '***************************************************************************************************************


  <VSEditor("tblAudition", "ImageExists")>
  Public ReadOnly Property Audition_ImageExists As System.Boolean
    Get
      ' Design-mode sample False; no other property in this class reads this value.
      If Bootstrapper.isDesignMode = True Then Return False

      ' ImageExists has no label, formatted or visibility companion in this class, unlike the
      ' other audition fields.
      Return Audition_AuditionLK?.ImageExists

    End Get

  End Property


  '***************************************************************************************************************

  '***************************************************************************************************************
  '** End of model processing
  '***************************************************************************************************************

End Class
