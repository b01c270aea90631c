' Exposes the fields of the event record reached through EventID_EventLK as read-only,
' display-ready properties on ActivityPlanViewModel. Most fields come as a set: a value getter, a
' label getter and a visibility getter, and a few also have a Formatted getter. The value getter
' returns a fixed literal while Bootstrapper.IsDesignMode is set, and otherwise reads the linked
' event with a null-conditional access. Label, visibility and formatting each ask a User… hook
' first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back to
' built-in rules only when the hook declines. Several visibility getters read their own value
' getter, so they depend on ViewMode and on whether EventID_EventLK is loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ActivityPlanViewModel

#Region "EventID_EventCode"

    ''' <summary>
    ''' Get the value of EventID_EventCode
    ''' </summary>
    <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public ReadOnly Property EventID_EventCode As String
        Get
            ' In design mode a literal string is returned and EventID_EventLK is never touched, so
            ' a designer surface can show text without a loaded event record.
            If Bootstrapper.IsDesignMode Then
                Return "(EventCode Value)"
            Else
                ' The ?. operator yields Nothing when EventID_EventLK is Nothing, so an unlinked
                ' plan gives a Nothing code instead of a NullReferenceException.
                Return Me.EventID_EventLK?.EventCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_EventCode
    ''' </summary>
    Public ReadOnly Property EventID_EventCode_Label As String
        Get
            ' Starts as an empty string so the variable is initialised before it goes to the hook;
            ' whatever the hook leaves in it is returned when the hook reports True.
            Dim value As String = ""

            ' The hook gets the first say on the caption, keyed by the full property name
            ' "EventID_EventCode". Only when it returns False does the shared language lookup run.
            If Not UserGetLabelDsc("EventID_EventCode", value) Then
                ' The lookup key is the bare column name "EventCode", not the prefixed property
                ' name, and "Event Code" is passed as the default text.
                Return XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_EventCode_Visible As Boolean
        Get
            ' Visibility is decided in two tiers: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, and the built-in rule below runs only for
            ' Notspecified.
            Select Case UserCodeCheckVisibility("EventID_EventCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Built-in rule: while creating, the field is shown only if it already has a
                ' value; in any other view mode it is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in Create mode with no linked event, EventID_EventCode is Nothing,
                    ' and the comparison below treats it as equal to "", so the field is hidden.
                    ' In any other mode the same state still shows the field.
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' VB string equality treats Nothing and "" as equal, so this one test
                        ' covers both a missing event and an empty code.
                        If Me.EventID_EventCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any enum value other than the three handled above hides the field, so a value
                ' added to the enum later stays hidden until it is mapped here.
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_MinimumRequirements"

    ''' <summary>
    ''' Get the value of EventID_MinimumRequirements
    ''' </summary>
    <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property EventID_MinimumRequirements As String
        Get
            ' The design-mode literal keeps this multi-line text field from rendering blank in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                ' The attribute above declares MaxLength 10000 for this column. The getter itself
                ' does not truncate or check length.
                Return Me.EventID_EventLK?.MinimumRequirements
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_MinimumRequirements
    ''' </summary>
    Public ReadOnly Property EventID_MinimumRequirements_Label As String
        Get
            Dim value As String = ""

            ' The hook key is the full property name; the fallback key on the next line drops the
            ' "EventID_" prefix.
            If Not UserGetLabelDsc("EventID_MinimumRequirements", value) Then
                Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
        Get
            ' Same two-tier pattern as EventID_EventCode_Visible: an explicit hook answer wins,
            ' and Notspecified falls through to the Create-mode emptiness test.
            Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' Nothing and "" both count as empty here, so in Create mode the field is
                        ' hidden both when the event has no requirements text and when no event is
                        ' linked.
                        If Me.EventID_MinimumRequirements = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_Instructions"

    ''' <summary>
    ''' Get the value of EventID_Instructions
    ''' </summary>
    <VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property EventID_Instructions As String
        Get
            ' Returns a fixed literal in design mode; at run time the value comes only from
            ' EventID_EventLK.
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            Else
                ' Nothing when no event is linked, which EventID_Instructions_Visible treats as
                ' empty.
                Return Me.EventID_EventLK?.Instructions
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_Instructions
    ''' </summary>
    Public ReadOnly Property EventID_Instructions_Label As String
        Get
            Dim value As String = ""

            ' The key and the default text passed to the language lookup are identical here, so
            ' the fallback caption matches the key whenever no translation overrides it.
            If Not UserGetLabelDsc("EventID_Instructions", value) Then
                Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_Instructions_Visible As Boolean
        Get
            ' Hide and Show from the hook short-circuit the Create-mode check below.
            Select Case UserCodeCheckVisibility("EventID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' Example: Create mode with Instructions = "Bring boots" shows the field;
                        ' with Instructions = "" or no linked event it is hidden.
                        If Me.EventID_Instructions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_AgeFrom"

    ''' <summary>
    ''' Get the value of EventID_AgeFrom
    ''' </summary>
    <VSEditor("tblEvent", "AgeFrom")>
    Public ReadOnly Property EventID_AgeFrom As Byte
        Get
            ' Design mode returns the literal 1 so numeric bindings have a non-zero sample.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Byte return type on return, so
                ' how a missing linked event behaves here depends on that conversion.
                Return Me.EventID_EventLK?.AgeFrom
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_AgeFrom
    ''' </summary>
    Public ReadOnly Property EventID_AgeFrom_Label As String
        Get
            Dim value As String = ""

            ' The caption falls back to the "AgeFrom" language key with "Age From" as the default
            ' when the hook returns False.
            If Not UserGetLabelDsc("EventID_AgeFrom", value) Then
                Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
        Get
            ' Unlike the text fields, this visibility has no emptiness test: under Notspecified it
            ' never reads EventID_AgeFrom.
            Select Case UserCodeCheckVisibility("EventID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Both arms of the inner Select return True, so Notspecified always shows the
                ' field whatever the ViewMode, and an age of 0 in Create mode is still visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                ' Unmapped enum values hide the field, matching the other visibility getters.
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_AgeTo"

    ''' <summary>
    ''' Get the value of EventID_AgeTo
    ''' </summary>
    <VSEditor("tblEvent", "AgeTo")>
    Public ReadOnly Property EventID_AgeTo As Byte
        Get
            ' The design-mode value 1 mirrors EventID_AgeFrom, so both age bounds look the same in
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Read with ?. like every other value in this file; the result is converted to
                ' Byte on return.
                Return Me.EventID_EventLK?.AgeTo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_AgeTo
    ''' </summary>
    Public ReadOnly Property EventID_AgeTo_Label As String
        Get
            Dim value As String = ""

            ' The hook is consulted with the key "EventID_AgeTo"; "AgeTo" and "Age To" are used
            ' only when it declines.
            If Not UserGetLabelDsc("EventID_AgeTo", value) Then
                Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_AgeTo_Visible As Boolean
        Get
            ' Only an explicit Hide from the hook, or an unmapped enum value, can make this field
            ' invisible.
            Select Case UserCodeCheckVisibility("EventID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Create arm and the Case Else arm are identical, so ViewMode has no
                    ' effect on the result.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_ServiceType"

    ''' <summary>
    ''' Get the value of EventID_ServiceType
    ''' </summary>
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventID_ServiceType As Guid
        Get
            ' Design mode returns a Guid parsed from a fixed literal, so the Guid return type
            ' always gets a concrete value there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The return type is non-nullable Guid, so the Guid? produced by ?. is converted
                ' on return.
                Return Me.EventID_EventLK?.ServiceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_ServiceType
    ''' </summary>
    Public ReadOnly Property EventID_ServiceType_Label As String
        Get
            Dim value As String = ""

            ' The caption lookup uses "ServiceType" with "Service Type" as the default text.
            If Not UserGetLabelDsc("EventID_ServiceType", value) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_ServiceType_Visible As Boolean
        Get
            ' As with the age fields, Notspecified leads to True in every view mode, so visibility
            ' never depends on the stored Guid.
            Select Case UserCodeCheckVisibility("EventID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True; the ViewMode Select exists but does not change
                    ' the outcome.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_Cost"

    ''' <summary>
    ''' Get the value of EventID_Cost
    ''' </summary>
    <VSEditor("tblEvent", "Cost")>
    Public ReadOnly Property EventID_Cost As Decimal
        Get
            ' Design mode returns 1D, which EventID_Cost_Formatted then renders as one unit of the
            ' current culture's currency.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The linked event's Cost is read through ?.; the result is converted to Decimal
                ' on return.
                Return Me.EventID_EventLK?.Cost
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted value for EventID_Cost
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Formatted As String
        Get
            ' Begins empty; if the hook returns True without filling it, this empty string is what
            ' callers see.
            Dim value As String = ""

            ' The formatting hook runs first. The currency fallback on the next lines runs only
            ' when it returns False, so a custom formatter fully replaces the default.
            If Not UserGetFormattedValue("EventID_Cost", value) Then
                'Call the base formatter
                value = String.Format("{0:c}", Me.EventID_Cost)
            End If

            ' A single exit returns either the hook's text or the culture-formatted currency
            ' string, e.g. 12.5 becomes "$12.50" under en-US.
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_Cost
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Label As String
        Get
            Dim value As String = ""

            ' Key and default text are both "Cost" for the fallback caption.
            If Not UserGetLabelDsc("EventID_Cost", value) Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Visible As Boolean
        Get
            ' Two tiers again: hook first, then the Create-mode zero test below for Notspecified.
            Select Case UserCodeCheckVisibility("EventID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' In Create mode a cost of exactly 0D counts as "no value" and hides the
                        ' field, so a free event shows no cost while it is being created; 0.01
                        ' would show it.
                        If Me.EventID_Cost = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_Deposit"

    ''' <summary>
    ''' Get the value of EventID_Deposit
    ''' </summary>
    <VSEditor("tblEvent", "Deposit")>
    Public ReadOnly Property EventID_Deposit As Decimal
        Get
            ' Design mode returns 1D, matching EventID_Cost.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return Me.EventID_EventLK?.Deposit
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted value for EventID_Deposit
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Formatted As String
        Get
            Dim value As String = ""

            ' Same hook-then-currency pattern as EventID_Cost_Formatted: the hook's text wins when
            ' it reports True.
            If Not UserGetFormattedValue("EventID_Deposit", value) Then
                'Call the base formatter
                value = String.Format("{0:c}", Me.EventID_Deposit)
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_Deposit
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_Deposit", value) Then
                ' The fallback caption uses "Deposit" as both key and default text.
                Return XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Visible As Boolean
        Get
            ' An explicit Hide or Show from the hook wins before the zero test below.
            Select Case UserCodeCheckVisibility("EventID_Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' Example: in Create mode a Deposit of 0D hides the field and 25D shows
                        ' it; outside Create it is shown even at zero.
                        If Me.EventID_Deposit = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_LeadDelegateCost"

    ''' <summary>
    ''' Get the value of EventID_LeadDelegateCost
    ''' </summary>
    <VSEditor("tblEvent", "LeadDelegateCost")>
    Public ReadOnly Property EventID_LeadDelegateCost As Decimal
        Get
            ' Returns 1D in design mode so the formatted and visibility getters have a non-zero
            ' sample.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' Read from the linked event through ?. and converted to Decimal on return.
                Return Me.EventID_EventLK?.LeadDelegateCost
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted value for EventID_LeadDelegateCost
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Formatted As String
        Get
            Dim value As String = ""

            ' The currency fallback runs only when the hook returns False, using the "{0:c}"
            ' format with the current culture.
            If Not UserGetFormattedValue("EventID_LeadDelegateCost", value) Then
                'Call the base formatter
                value = String.Format("{0:c}", Me.EventID_LeadDelegateCost)
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_LeadDelegateCost
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_LeadDelegateCost", value) Then
                ' The caption falls back to "LeadDelegateCost" / "Lead Delegate Cost".
                Return XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Visible As Boolean
        Get
            ' Visibility follows the same two tiers as the other Decimal fields.
            Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' While creating, a lead delegate cost of 0D hides the field; any non-zero
                        ' amount, including negative ones, shows it.
                        If Me.EventID_LeadDelegateCost = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_AdditionalInformationForm"

    ''' <summary>
    ''' Get the value of EventID_AdditionalInformationForm
    ''' </summary>
    <VSEditor("tblEvent", "AdditionalInformationForm")>
    Public ReadOnly Property EventID_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a Guid parsed from a fixed literal, so the field has a value and
            ' is not treated as empty in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The return type is Guid?, so a missing linked event, or a Nothing column, comes
                ' back as Nothing rather than a default Guid.
                Return Me.EventID_EventLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_AdditionalInformationForm
    ''' </summary>
    Public ReadOnly Property EventID_AdditionalInformationForm_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_AdditionalInformationForm", value) Then
                ' Falls back to the "AdditionalInformationForm" key with "Additional Information
                ' Form" as the default text.
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_AdditionalInformationForm_Visible As Boolean
        Get
            ' The hook decides first; Notspecified falls back to a Create-mode test on whether a
            ' form Guid is present.
            Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' Because the property is Guid?, "Is Nothing" means no form is set, or no
                        ' event is linked; in Create mode either case hides the field.
                        If Me.EventID_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_Capacity"

    ''' <summary>
    ''' Get the value of EventID_Capacity
    ''' </summary>
    <VSEditor("tblEvent", "Capacity")>
    Public ReadOnly Property EventID_Capacity As Integer
        Get
            ' The design-mode value 1 is non-zero, so the Create-mode zero test below shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Read through ?. and converted to Integer on return.
                Return Me.EventID_EventLK?.Capacity
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_Capacity
    ''' </summary>
    Public ReadOnly Property EventID_Capacity_Label As String
        Get
            Dim value As String = ""

            ' The caption uses "Capacity" as both key and default text.
            If Not UserGetLabelDsc("EventID_Capacity", value) Then
                Return XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_Capacity_Visible As Boolean
        Get
            ' Hook first; for Notspecified the capacity value decides visibility in Create mode.
            Select Case UserCodeCheckVisibility("EventID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' Example: creating an event with Capacity 0 hides the field; Capacity 20
                        ' shows it. Other view modes show it regardless.
                        If Me.EventID_Capacity = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_Threshold"

    ''' <summary>
    ''' Get the value of EventID_Threshold
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public ReadOnly Property EventID_Threshold As Integer
        Get
            ' Returns 1 in design mode, like EventID_Capacity.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Read through ?. and converted to Integer on return.
                Return Me.EventID_EventLK?.Threshold
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_Threshold
    ''' </summary>
    Public ReadOnly Property EventID_Threshold_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_Threshold", value) Then
                ' The caption falls back to "Threshold" as key and default text.
                Return XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_Threshold_Visible As Boolean
        Get
            ' The hook overrides; otherwise the zero test below applies only while creating.
            Select Case UserCodeCheckVisibility("EventID_Threshold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' A threshold of exactly 0 is treated as unset in Create mode and hides
                        ' the field.
                        If Me.EventID_Threshold = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_OverCapacityOption"

    ''' <summary>
    ''' Get the value of EventID_OverCapacityOption
    ''' </summary>
    <VSEditor("tblEvent", "OverCapacityOption")>
    Public ReadOnly Property EventID_OverCapacityOption As Byte
        Get
            ' Design mode returns 1, which EventID_OverCapacityOption_Formatted maps to its first
            ' label.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Read through ?. and converted to the Byte return type.
                Return Me.EventID_EventLK?.OverCapacityOption
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted value for EventID_OverCapacityOption
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
        Get
            ' Stays empty unless the hook or the code mapping below assigns it.
            Dim value As String = ""

            ' The code-to-text mapping below runs only when the formatting hook returns False.
            If Not UserGetFormattedValue("EventID_OverCapacityOption", value) Then
                'Call the base formatter
                Select Case Me.EventID_OverCapacityOption
                    ' Three codes are recognised: 1, 2 and 3, each mapped to a fixed English
                    ' phrase that does not go through XperiosLanguage.
                    Case 1
                        value = "Dont Allow"

                    Case 2
                        value = "Allow"

                    Case 3
                        value = "Add to waiting list"

                    ' Any other code, including 0, formats as an empty string rather than raising
                    ' an error.
                    Case Else
                        value = ""

                End Select
            End If

            ' Returns either the hook's text or the mapped phrase, e.g. 3 gives "Add to waiting
            ' list".
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_OverCapacityOption
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_OverCapacityOption", value) Then
                ' The caption falls back to "OverCapacityOption" / "Over Capacity Option".
                Return XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
        Get
            ' Hook first; Notspecified shows the field in every view mode.
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both arms return True, so the stored option code never affects visibility.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#Region "EventID_OverCapacityOption_DontAllow"

#Region "Visible"

    ''' <summary>
    ''' Visibility for the choice tied to code 1. Its hook key adds "_DontAllow" to the parent
    ''' property name, so each choice can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_DontAllow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Unlike the field-level getters, Notspecified here shows the choice with no
                ' ViewMode or value test.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#End Region

#Region "EventID_OverCapacityOption_Allow"

#Region "Visible"

    ''' <summary>
    ''' Visibility for the choice tied to code 2, keyed "EventID_OverCapacityOption_Allow"; the hook
    ''' alone can hide it.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Allow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no hook answer the choice is shown unconditionally.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#End Region

#Region "EventID_OverCapacityOption_AddToWaitingList"

#Region "Visible"

    ''' <summary>
    ''' Visibility for the choice tied to code 3; same pattern as the two choices above, under its
    ''' own hook key.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Shown by default; only an explicit Hide or an unmapped enum value hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "EventID_LedgerCode"

    ''' <summary>
    ''' Get the value of EventID_LedgerCode
    ''' </summary>
    <VSEditor("tblEvent", "LedgerCode")>
    Public ReadOnly Property EventID_LedgerCode As Guid
        Get
            ' Design mode returns a Guid parsed from a fixed literal, so the non-nullable return
            ' type always has a value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Guid? produced by ?. is converted to non-nullable Guid on return.
                Return Me.EventID_EventLK?.LedgerCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_LedgerCode
    ''' </summary>
    Public ReadOnly Property EventID_LedgerCode_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_LedgerCode", value) Then
                ' The caption falls back to "LedgerCode" / "Ledger Code".
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
        Get
            ' As with the age and service-type fields, only the hook can hide this field;
            ' Notspecified always gives True.
            Select Case UserCodeCheckVisibility("EventID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Identical arms: Create and every other view mode both return True.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_EventStatus"

    ''' <summary>
    ''' Get the value of EventID_EventStatus
    ''' </summary>
    <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public ReadOnly Property EventID_EventStatus As String
        Get
            ' Design mode returns "C", which EventID_EventStatus_Formatted maps to "Cancelled", so
            ' the designer shows a real status label.
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                ' Returns Nothing when no event is linked; the formatted and visibility getters
                ' both handle Nothing.
                Return Me.EventID_EventLK?.EventStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted value for EventID_EventStatus
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Formatted As String
        Get
            ' This variable is returned only when the hook supplies the text; the built-in mapping
            ' below returns directly.
            Dim value As String = ""

            ' If the hook returns True its value is used as is; otherwise the single-letter status
            ' code is mapped to a word below.
            If Not UserGetFormattedValue("EventID_EventStatus", value) Then
                'Call the base formatter

                If Me.EventID_EventStatus Is Nothing Then
                    ' A missing status, or a missing linked event, formats as an empty string
                    ' before the Select is reached.
                    Return ""
                Else
                    ' Maps the one-character codes: "C" to "Cancelled", "L" to "Live", "P" to
                    ' "Pending". The words are fixed English text, not language lookups.
                    Select Case Me.EventID_EventStatus
                        Case "C"
                            Return "Cancelled"
                        Case "L"
                            Return "Live"
                        Case "P"
                            Return "Pending"
                        ' Any other code formats as empty; e.g. "X" yields "".
                        Case Else
                            Return ""
                    End Select
                End If
            End If

            ' Reached only when the hook handled formatting, because every built-in branch above
            ' returns early.
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_EventStatus
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_EventStatus", value) Then
                ' The caption falls back to "EventStatus" / "Event Status".
                Return XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Visible As Boolean
        Get
            ' Hook first; Notspecified uses the Create-mode emptiness test below.
            Select Case UserCodeCheckVisibility("EventID_EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' Nothing and "" compare equal in VB, so in Create mode both a blank
                        ' status and a missing linked event hide the field; "P" shows it.
                        If Me.EventID_EventStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#Region "EventID_EventStatus_Cancelled"

#Region "Visible"

    ''' <summary>
    ''' Visibility for the "C" choice, keyed with the "_Cancelled" suffix so the hook can hide this
    ''' status option alone.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no hook answer the option is shown, whatever the current status or view
                ' mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#End Region

#Region "EventID_EventStatus_Live"

#Region "Visible"

    ''' <summary>
    ''' Visibility for the "L" choice; same hook-first pattern under the "_Live" key.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Live")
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

#End Region

#End Region

#Region "EventID_EventStatus_Pending"

#Region "Visible"

    ''' <summary>
    ''' Visibility for the "P" choice, keyed "EventID_EventStatus_Pending"; shown unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Pending")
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

#End Region

#End Region

#End Region

#Region "EventID_ActivityCancelReason"

    ''' <summary>
    ''' Get the value of EventID_ActivityCancelReason
    ''' </summary>
    <VSEditor("tblEvent", "ActivityCancelReason")>
    Public ReadOnly Property EventID_ActivityCancelReason As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so in the designer the reason is not
            ' treated as empty.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid? result: Nothing when no event is linked or no cancel reason is stored.
                Return Me.EventID_EventLK?.ActivityCancelReason
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_ActivityCancelReason
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_ActivityCancelReason", value) Then
                ' The caption falls back to "ActivityCancelReason" / "Activity Cancel Reason".
                Return XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
        Get
            ' Hook first; for Notspecified, presence of a reason Guid decides visibility in Create
            ' mode.
            Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' In Create mode the field is hidden until a cancel reason Guid exists;
                        ' outside Create it is always shown.
                        If Me.EventID_ActivityCancelReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_CreatedBy"

    ''' <summary>
    ''' Get the value of EventID_CreatedBy
    ''' </summary>
    <VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property EventID_CreatedBy As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, matching the other Guid-valued fields.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid? read through ?.; Nothing when the event or the column value is absent.
                Return Me.EventID_EventLK?.CreatedBy
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_CreatedBy
    ''' </summary>
    Public ReadOnly Property EventID_CreatedBy_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_CreatedBy", value) Then
                ' The caption falls back to "CreatedBy" / "Created By".
                Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
        Get
            ' An explicit hook answer wins; otherwise the Create-mode presence test below decides.
            Select Case UserCodeCheckVisibility("EventID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' A Nothing creator hides the field while creating; once a Guid is
                        ' present, or outside Create mode, it is shown.
                        If Me.EventID_CreatedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "EventID_ApprovedBy"

    ''' <summary>
    ''' Get the value of EventID_ApprovedBy
    ''' </summary>
    <VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property EventID_ApprovedBy As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the Create-mode test below shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid? read through ?.; Nothing when there is no linked event or no approver.
                Return Me.EventID_EventLK?.ApprovedBy
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label value for EventID_ApprovedBy
    ''' </summary>
    Public ReadOnly Property EventID_ApprovedBy_Label As String
        Get
            Dim value As String = ""

            If Not UserGetLabelDsc("EventID_ApprovedBy", value) Then
                ' The caption falls back to "ApprovedBy" / "Approved By".
                Return XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if the field is visible
    ''' </summary>
    Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
        Get
            ' Same two tiers as EventID_CreatedBy_Visible.
            Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.Create Then
                        ' In Create mode, an unapproved event, whose ApprovedBy is Nothing, hides
                        ' the field.
                        If Me.EventID_ApprovedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Unmapped visibility values hide the field, as in every other visibility getter
                ' here.
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

End Class
