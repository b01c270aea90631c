' Exposes fields of the event linked to a discount code as read-only properties for the record
' card, each read through EventID_EventLK, an LKEventViewModel. Each value getter returns a fixed
' sample in design mode and a default when no event is linked. Otherwise it returns the lookup's
' member unchanged. Label, formatted and visibility properties first ask user-code hooks, and fall
' back to built-in text, code mappings or Display-mode rules only when the hook declines or
' answers Default. The derived properties call the value getters and keep no fields, so what they
' report depends on the linked event and ViewMode at the moment they are read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DiscountCodeViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.DiscountCodeModel)

#Region " Field Definitions "

#End Region

#Region " Property Definitions "

#Region " EventID_EventLK Field Properties "

    ''' <summary>
    ''' MaxLength 1 matches the single-character codes mapped in EventID_Frequency_Formatted.
    ''' </summary>
    <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency As String
        Get
            ' Design mode never reads the lookup. "B" is one of the mapped codes, so the designer
            ' shows a formatted frequency.
            If Bootstrapper.isDesignMode Then
                Return "B"
            End If
            ' Read once into a local so the null check and the value read below use the same
            ' lookup instance.
            Dim lk As LKEventViewModel = EventID_EventLK
            ' With no linked event the result is Nothing, which the formatter and the visibility
            ' rule both treat as empty.
            If lk Is Nothing Then
                Return Nothing
            End If
            ' The lookup's code is passed through unchanged, with no trimming or case conversion.
            ' EventID_Frequency_Formatted and the Display-mode visibility test therefore both see
            ' exactly the value the linked event holds.
            Return lk.Frequency
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter frequency code into display text. Trace: the hook declines and the
    ''' lookup holds "M", so EventID_Frequency is not Nothing and the Select gives "Monthly". With
    ''' no linked event the getter returns Nothing and the result is an empty string. The hook can
    ''' override the text for any code, including unmapped ones.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Formatted As String
        Get
            ' Because this starts as an empty string, a hook that claims the value by returning
            ' True but never writes to it leaves the field blank.
            Dim formattedValue = ""
            ' When the user-code hook returns True, the built-in mapping below is skipped and
            ' formattedValue is returned as the hook left it.
            If Not UserGetFormattedValue("EventID_Frequency", formattedValue) Then
                ' EventID_Frequency is evaluated here and again by the Select below. Its getter,
                ' including its read of EventID_EventLK, therefore runs twice for a single
                ' formatted read.
                If EventID_Frequency Is Nothing Then
                    formattedValue = ""
                Else
                    ' Codes are single characters (MaxLength 1). A code not listed here formats as
                    ' an empty string rather than showing the raw letter, so a new frequency code
                    ' needs its own case before it appears.
                    Select Case EventID_Frequency
                        ' In design mode EventID_Frequency returns "B", so the designer hits this
                        ' branch and shows "BiWeekly".
                        Case "B"
                            formattedValue = "BiWeekly"
                        Case "D"
                            formattedValue = "Daily"
                        Case "M"
                            formattedValue = "Monthly"
                        Case "T"
                            formattedValue = "Termly"
                        Case "W"
                            formattedValue = "Weekly"
                        Case Else
                            ' An empty string from the lookup also lands here. It passed the Is
                            ' Nothing test above but matches none of the five codes.
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt on every read with no caching, so the label reflects whatever the user-code hook or
    ''' the text lookup answers at that moment.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Label As String
        Get
            Dim labelDsc As String = ""
            ' A user-code label wins. Otherwise GetTextString receives the field name without the
            ' EventID_ prefix, plus readable text.
            If Not UserGetLabelDsc("EventID_Frequency", labelDsc) Then
                ' The key string passed to the hook above is a literal copy of the property name,
                ' so renaming the property means updating the literal to match. The same pairing
                ' of literal and property name holds for every other label, formatted and
                ' visibility property in this class.
                labelDsc = EnsembleViewModel.GetTextString("Frequency", "Frequency")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Worked cases for a Default hook answer in Display mode: a frequency of "W" is not equal to
    ''' "", so the field shows, and an empty code hides it. In design mode the getter returns "B",
    ''' so the designer shows the field. Hidden and Visible answers decide without reading the value
    ''' at all.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Visible As Boolean
        Get
            ' A user-code Hidden or Visible answer wins outright. Only Default falls back to the
            ' built-in rule: hide empty values in Display mode and show the field in every other
            ' mode.
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' The empty-value test runs only in Display mode, and this is the only point
                    ' where ViewMode affects this field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB's = operator treats a Nothing string as equal to "". This hides the
                        ' field both when the event text is empty and when no event is linked at
                        ' all.
                        If Me.EventID_Frequency = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Any view mode other than Display shows the field, even when its value is
                    ' empty.
                    Return True
            End Select
            ' Reached only when the user-code hook returns something other than Hidden, Visible or
            ' Default, and the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 is metadata on the editor attribute. This getter neither truncates nor
    ''' checks length, and it hands back lk.FullDsc exactly as the lookup holds it.
    ''' </summary>
    <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc As String
        Get
            ' The placeholder text is non-empty, so under a Default visibility answer in Display
            ' mode the designer shows this field rather than hiding it.
            If Bootstrapper.isDesignMode Then
                Return "(FullDsc Value)"
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            ' Each call reads EventID_EventLK afresh instead of keeping it in a field. The value
            ' therefore follows whichever event is linked when a binding reads the property.
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.FullDsc
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_FullDsc", labelDsc) Then
                ' The readable text "Full" is shorter than its key spelled out. Most labels here
                ' instead pass the key with spaces added, such as "Event Code" for "EventCode".
                labelDsc = EnsembleViewModel.GetTextString("FullDsc", "Full")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Follows the same hook-first rule as the other visibility properties. The Display-mode test
    ''' below reads EventID_FullDsc, which in turn reads the lookup.
    ''' </summary>
    Public ReadOnly Property EventID_FullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Only Nothing and "" count as empty here. A description made only of
                        ' spaces is not equal to "", so it is still shown.
                        If Me.EventID_FullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as EventID_FullDsc: a non-empty design placeholder, Nothing when no event is
    ''' linked, and otherwise the lookup's Audience text unaltered. The editor's MaxLength is again
    ''' not enforced by the getter.
    ''' </summary>
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Audience Value)"
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Audience
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Audience", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Audience", "Audience")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_Audience_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Trace: an audience of "Adults" is not empty, so Display mode shows the
                        ' field. Only a Nothing or "" audience takes the False branch.
                        If Me.EventID_Audience = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns Nothing for this nullable Guid instead of a placeholder. Under a Default
    ''' answer in Display mode the designer therefore hides this field, unlike the text fields,
    ''' whose placeholders keep them visible.
    ''' </summary>
    <VSEditor("tblEvent", "ActivitySection")>
    Public ReadOnly Property EventID_ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.ActivitySection
        End Get
    End Property

    Public ReadOnly Property EventID_ActivitySection_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ActivitySection", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For a nullable Guid only a missing value hides the field in Display
                        ' mode; Guid.Empty is not Nothing and is still shown.
                        If EventID_ActivitySection Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors EventID_ActivitySection: it returns Nothing in design mode and when no event is
    ''' linked, and otherwise returns the lookup's ActivityLevel.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityLevel")>
    Public ReadOnly Property EventID_ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityLevel_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ActivityLevel", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Because the design-mode value is Nothing, this test hides the field in
                        ' the designer's Display mode as well as when no event is linked.
                        If EventID_ActivityLevel Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps input at 30 characters. The getter applies no limit itself and
    ''' returns the lookup's EventCode as stored, or the placeholder in design mode.
    ''' </summary>
    <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public ReadOnly Property EventID_EventCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EventCode Value)"
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.EventCode
        End Get
    End Property

    Public ReadOnly Property EventID_EventCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_EventCode", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("EventCode", "Event Code")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_EventCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EventCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Trace in Display mode under Default: a code such as "EV01" shows the
                        ' field, while Nothing or "" hides it. The design placeholder is
                        ' non-empty, so it shows.
                        If Me.EventID_EventCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text field with a 10000-character editor limit. It returns a placeholder in design
    ''' mode, Nothing with no linked event, and otherwise the lookup text unchanged.
    ''' </summary>
    <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property EventID_MinimumRequirements As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MinimumRequirements Value)"
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property EventID_MinimumRequirements_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_MinimumRequirements", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Requirements text is hidden in Display mode only when it is Nothing or
                        ' exactly "". Any other text, however short, keeps the field visible.
                        If Me.EventID_MinimumRequirements = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read-only projection of the linked event's Instructions. This view model declares no setter
    ''' for it.
    ''' </summary>
    <VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property EventID_Instructions As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Instructions Value)"
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Instructions
        End Get
    End Property

    Public ReadOnly Property EventID_Instructions_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Instructions", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same string rule as the other free-text fields: under Default, Nothing or "" hides the field
    ''' in Display mode and anything else shows it.
    ''' </summary>
    Public ReadOnly Property EventID_Instructions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.EventID_Instructions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as Byte, so the value is limited to 0 through 255 and an absent lower age cannot be
    ''' expressed. Design mode supplies the sample 1.
    ''' </summary>
    <VSEditor("tblEvent", "AgeFrom")>
    Public ReadOnly Property EventID_AgeFrom As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' A design-mode sample only; at run time the value always comes from the linked
                ' event.
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                ' Byte cannot hold Nothing, so with no linked event this returns 0. That is the
                ' same value as a real age of 0, and this property alone cannot tell the two
                ' apart.
                Return Nothing
            End If
            Return lk.AgeFrom
        End Get
    End Property

    Public ReadOnly Property EventID_AgeFrom_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_AgeFrom", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Under Default this field is shown in every mode whatever its value. An
                        ' age of 0, including the 0 returned when no event is linked, is
                        ' displayed.
                        Return True
                    End If
                    ' Both branches of the Default case return True, so this visibility check
                    ' never reads EventID_AgeFrom and never touches the lookup.
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEvent", "AgeTo")>
    Public ReadOnly Property EventID_AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' Both age getters return 1 in design mode, so the designer shows a range from 1
                ' to 1.
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                ' Byte cannot be Nothing, so a missing event reads as an upper age of 0.
                Return Nothing
            End If
            Return lk.AgeTo
        End Get
    End Property

    Public ReadOnly Property EventID_AgeTo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_AgeTo", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_AgeTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Same rule as the lower age: always shown under Default, so a missing
                        ' event shows as 0.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is a plain Guid rather than a Guid?, so it has no way to represent absence. Design mode
    ''' and a missing event both give Guid.Empty, which is identical to a stored empty Guid.
    ''' </summary>
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                ' Guid is a structure, so Nothing here yields Guid.Empty rather than a null. The
                ' visibility rule for this field does not test the value and keeps it shown.
                Return Nothing
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.ServiceType
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ServiceType", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1, so in the designer the formatted cost is the currency form of 1, for
    ''' example "$1.00" under en-US. The cost also stays visible there in Display mode.
    ''' </summary>
    <VSEditor("tblEvent", "Cost")>
    Public ReadOnly Property EventID_Cost As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                ' Decimal cannot be Nothing, so a missing event reads as 0 here and in the
                ' formatted text.
                Return Nothing
            End If
            Return lk.Cost
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Formatted As String
        Get
            Dim formattedValue = ""
            ' When the hook returns True it replaces the currency formatting entirely, and culture
            ' handling then rests with the hook.
            If Not UserGetFormattedValue("EventID_Cost", formattedValue) Then
                ' The "c" specifier uses the current culture's currency symbol and decimal places;
                ' under en-GB, 12.5 becomes "£12.50". With no event linked this still produces the
                ' currency form of 0 rather than an empty string.
                formattedValue = String.Format("{0:c}", EventID_Cost)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Cost", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Trace under a Default answer in Display mode: a cost of 12.5 shows the field and a cost of 0
    ''' hides it. In design mode the getter returns 1, so the field shows.
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A cost of exactly 0 hides the field in Display mode. A missing event
                        ' also makes EventID_Cost return 0, so a free event and an absent one are
                        ' hidden alike.
                        If Me.EventID_Cost = 0 Then
                            ' Decimal equality ignores scale, so a stored 0.00 equals 0 and is
                            ' hidden the same way.
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 for the deposit, as it does for the cost. Because neither value is 0,
    ''' both stay visible in the designer's Display mode.
    ''' </summary>
    <VSEditor("tblEvent", "Deposit")>
    Public ReadOnly Property EventID_Deposit As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Deposit
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Formatted As String
        Get
            Dim formattedValue = ""
            If Not UserGetFormattedValue("EventID_Deposit", formattedValue) Then
                ' Worked number: a deposit of 25 under en-US formats as "$25.00". With no linked
                ' event the text is the currency form of 0. Under a Default answer that zero is
                ' shown in every mode except Display, where the visibility rule hides it.
                formattedValue = String.Format("{0:c}", EventID_Deposit)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Deposit", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Deposit", "Deposit")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_Deposit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A deposit of 0 is hidden in Display mode, exactly as a missing event is.
                        If Me.EventID_Deposit = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The third money field read from the linked event. Like cost and deposit, it is a
    ''' non-nullable Decimal that reads 0 when no event is linked.
    ''' </summary>
    <VSEditor("tblEvent", "LeadDelegateCost")>
    Public ReadOnly Property EventID_LeadDelegateCost As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LeadDelegateCost
        End Get
    End Property

    Public ReadOnly Property EventID_LeadDelegateCost_Formatted As String
        Get
            Dim formattedValue = ""
            If Not UserGetFormattedValue("EventID_LeadDelegateCost", formattedValue) Then
                ' The currency specifier rounds to the culture's decimal places, so under en-US
                ' 12.349 becomes "$12.35". The property itself keeps the full precision.
                formattedValue = String.Format("{0:c}", EventID_LeadDelegateCost)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property EventID_LeadDelegateCost_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_LeadDelegateCost", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_LeadDelegateCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A lead delegate cost of 0 is hidden in Display mode, as is the 0 that
                        ' comes from a missing event.
                        If Me.EventID_LeadDelegateCost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid for the linked event's form reference. It is Nothing both in design mode and
    ''' with no linked event, so under a Default answer the Display-mode rule hides it in both
    ''' cases.
    ''' </summary>
    <VSEditor("tblEvent", "AdditionalInformationForm")>
    Public ReadOnly Property EventID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property EventID_AdditionalInformationForm_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_AdditionalInformationForm", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Checked with Is Nothing because the value is a nullable Guid; a missing
                        ' form hides the field in Display mode.
                        If EventID_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1, a non-zero value, so under a Default answer the designer shows the
    ''' field in Display mode.
    ''' </summary>
    <VSEditor("tblEvent", "Capacity")>
    Public ReadOnly Property EventID_Capacity As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                ' Integer cannot be Nothing, so no linked event reads as 0, which the visibility
                ' rule hides in Display mode.
                Return Nothing
            End If
            Return lk.Capacity
        End Get
    End Property

    Public ReadOnly Property EventID_Capacity_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Capacity", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Capacity", "Capacity")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Trace in Display mode under Default: a capacity of 40 shows the field and 0 hides it. A
    ''' negative capacity is not 0, so it shows.
    ''' </summary>
    Public ReadOnly Property EventID_Capacity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A capacity of 0 is hidden in Display mode, the same as when no event is
                        ' linked.
                        If Me.EventID_Capacity = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode gives 1 here too, so under a Default answer the designer's Display mode shows
    ''' the threshold.
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public ReadOnly Property EventID_Threshold As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Threshold
        End Get
    End Property

    Public ReadOnly Property EventID_Threshold_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Threshold", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Threshold", "Threshold")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Trace: in Display mode under Default, a threshold of 5 shows the field and 0 hides it.
    ''' </summary>
    Public ReadOnly Property EventID_Threshold_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Threshold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' As with capacity, a threshold of 0 and a missing event look identical
                        ' and are both hidden in Display mode.
                        If Me.EventID_Threshold = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte option code read from the linked event. Because Byte cannot be Nothing, a missing
    ''' event reads as 0, and the formatter turns that 0 into empty text.
    ''' </summary>
    <VSEditor("tblEvent", "OverCapacityOption")>
    Public ReadOnly Property EventID_OverCapacityOption As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' 2 is a mapped option, so the designer shows "Allow" for the formatted text.
                Return 2
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.OverCapacityOption
        End Get
    End Property

    ''' <summary>
    ''' Maps the option byte to text only when the hook declines. The numeric code itself is never
    ''' returned by this property.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
        Get
            Dim formattedValue = ""
            If Not UserGetFormattedValue("EventID_OverCapacityOption", formattedValue) Then
                ' Only 2 and 3 have text. Any other byte formats as an empty string, including the
                ' 0 returned when no event is linked.
                Select Case EventID_OverCapacityOption
                    ' Select Case compares the Byte against Integer literals after widening, so a
                    ' stored option of 3 reaches the "Add to waiting list" branch.
                    Case 2
                        formattedValue = "Allow"
                    Case 3
                        formattedValue = "Add to waiting list"
                    Case Else
                        ' Options 0 and 1, and any value from 4 to 255, end here with an empty
                        ' string.
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property EventID_OverCapacityOption_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_OverCapacityOption", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("OverCapacityOption", "Over Capacity Option")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Always shown under Default. An unmapped option, or no event, therefore
                        ' shows its label with blank formatted text.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid. Design mode and a missing event both yield Guid.Empty, so the designer
    ''' and a card with no linked event show the same value.
    ''' </summary>
    <VSEditor("tblEvent", "LedgerCode")>
    Public ReadOnly Property EventID_LedgerCode As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LedgerCode
        End Get
    End Property

    Public ReadOnly Property EventID_LedgerCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_LedgerCode", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Always shown under Default, including the Guid.Empty returned when no
                        ' event is linked.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-character status codes mapped in
    ''' EventID_EventStatus_Formatted.
    ''' </summary>
    <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public ReadOnly Property EventID_EventStatus As String
        Get
            If Bootstrapper.isDesignMode Then
                ' "C" is a mapped status, giving the designer the formatted text "Cancelled".
                Return "C"
            End If
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.EventStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status into text. Trace: status "L" gives "Live" and "P" gives
    ''' "Pending". An empty string passes the Nothing test, falls to Case Else and gives "". In
    ''' design mode the getter returns "C", so the designer shows "Cancelled".
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Formatted As String
        Get
            Dim formattedValue = ""
            If Not UserGetFormattedValue("EventID_EventStatus", formattedValue) Then
                ' Nothing is handled before the Select, so a missing event formats as empty, just
                ' like an unmapped status.
                If EventID_EventStatus Is Nothing Then
                    formattedValue = ""
                Else
                    ' As in the frequency formatter, EventID_EventStatus is evaluated twice per
                    ' read, once for the Nothing test and once for this Select, and each time it
                    ' reads the lookup.
                    Select Case EventID_EventStatus
                        ' Status codes are single characters (MaxLength 1); anything other than C,
                        ' L and P formats as empty.
                        Case "C"
                            formattedValue = "Cancelled"
                        Case "L"
                            formattedValue = "Live"
                        Case "P"
                            formattedValue = "Pending"
                        Case Else
                            ' Unlisted codes and the empty string end here, so the card shows no
                            ' status text for them.
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property EventID_EventStatus_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_EventStatus", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("EventStatus", "Event Status")
            End If
            Return labelDsc
        End Get
    End Property

#End Region

#End Region

#Region " Method Definitions "

#End Region

End Class
