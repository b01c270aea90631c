' Exposes the fields of the invoice line reached through Term6InvoiceLineID_DLInvoiceLineLK as
' read-only values, each with companion _Formatted, _Label and _Visible properties that a view can
' bind to. Each value getter returns a fixed value in design mode. Otherwise it reads the lookup
' afresh on every call and falls back to zero or Nothing when no line is loaded. The companions
' first ask the class's user hooks (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility), keyed by a property-name string, and apply the built-in rule only when
' the hook declines. Several _Visible getters test the value itself in View mode, so they re-read
' the lookup through the value property.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel


    '
    ' Property: Term6InvoiceLineID_UnitCharge
    ' Type:     Decimal
    '
    Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Visible() As Boolean
        Get
            ' Visibility is decided in two tiers. The hook's Hide or Show answer wins outright,
            ' and only Notspecified falls through to the mode rule below. The string passed is the
            ' key the hook receives; it equals the property name, so a rename of the property
            ' leaves the hook keyed to the old text unless the string changes too.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode applies a value test. Every other ViewMode reaches Case Else
                    ' and shows the field whatever its value.
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' Example: a unit charge of 0 in View mode hides the field, while the
                            ' same 0 in any other mode shows it.
                            If Term6InvoiceLineID_UnitCharge = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Reached for any CheckVisibilityEnum value other than Hide, Show and
                    ' Notspecified; such a value hides the field.
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_GoodsValue
    ' Type:     Decimal
    '
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue() As Decimal
        Get
            ' Design mode returns 1 without touching the lookup, which also makes the View-mode
            ' zero test in _Visible show the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no invoice line loaded the amount is 0, and _Visible then treats it as empty in
            ' View mode.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, 0, Term6InvoiceLineID_DLInvoiceLineLK.GoodsValue)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim zResult As String = ""
            ' When the hook returns True, zResult as it stands after the call is returned
            ' unchanged. Otherwise the built-in currency format below applies.
            If UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", zResult) Then Return zResult
            ' The c format specifier formats the Decimal as currency using the current thread
            ' culture, so symbol, separators and decimal places follow regional settings. For
            ' example, 12.5 gives £12.50 under en-GB and $12.50 under en-US.
            Return String.Format("{0:c}", Term6InvoiceLineID_GoodsValue)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim zResult As String = ""
            ' The hook gets first say on the caption. Otherwise the text comes from
            ' XperiosLanguage, called with the key GoodsValue and the literal Goods Value.
            If UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Visible() As Boolean
        Get
            ' Same two-tier rule as above, with the View-mode zero test applied to GoodsValue.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' Decimal equality ignores scale, so 0.00 counts as zero and hides the
                            ' field in View mode. A value of 0.01 or -5 is non-zero and stays
                            ' visible.
                            If Term6InvoiceLineID_GoodsValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_VATValue
    ' Type:     Decimal
    '
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term6InvoiceLineID_VATValue() As Decimal
        Get
            ' Design mode returns 1 without reading the lookup, so the View-mode zero test shows
            ' the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing invoice line yields 0, indistinguishable here from a stored VAT value of
            ' zero.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, 0, Term6InvoiceLineID_DLInvoiceLineLK.VATValue)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim zResult As String = ""
            ' The hook can replace the currency text; when it returns False the culture-based
            ' format below is used.
            If UserGetFormattedValue("Term6InvoiceLineID_VATValue", zResult) Then Return zResult
            ' Formatted with the current culture's currency pattern, exactly as GoodsValue is.
            Return String.Format("{0:c}", Term6InvoiceLineID_VATValue)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Label() As String
        Get
            Dim zResult As String = ""
            ' The hook may supply the caption. Otherwise XperiosLanguage is asked for the key
            ' VATValue with the literal VATValue.
            If UserGetLabelDsc("Term6InvoiceLineID_VATValue", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Visible() As Boolean
        Get
            ' Two-tier rule again: the hook first, then in View mode a zero VAT value hides the
            ' field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' Example: a line with goods 100 and VAT 0 in View mode shows
                            ' GoodsValue but hides VATValue.
                            If Term6InvoiceLineID_VATValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_Narrative
    ' Type:     String
    '
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_Narrative() As String
        Get
            ' Design mode returns a fixed literal text, which is non-empty, so the View-mode
            ' emptiness test in _Visible shows the field.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' The If operator's result type is String here, so a missing line gives Nothing rather
            ' than an empty string.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.Narrative)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Label() As String
        Get
            Dim zResult As String = ""
            ' Narrative has no _Formatted companion; only its caption passes through a hook.
            If UserGetLabelDsc("Term6InvoiceLineID_Narrative", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Visible() As Boolean
        Get
            ' Hook first. With Notspecified, View mode hides an empty narrative and other modes
            ' always show it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so a missing line,
                            ' a null Narrative and an empty Narrative all hide the field in View
                            ' mode. A narrative of a single space is not empty and shows.
                            If Term6InvoiceLineID_Narrative = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_LedgerCode
    ' Type:     Guid
    '
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode() As Guid
        Get
            ' Design mode parses a literal Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If operator's result type is Guid, which is not nullable, so Nothing here
            ' converts to the Guid type's default value rather than a null reference.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.LedgerCode)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Label() As String
        Get
            Dim zResult As String = ""
            ' The hook may supply the caption; otherwise the text comes from XperiosLanguage under
            ' the key LedgerCode.
            If UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Visible() As Boolean
        Get
            ' Unlike the amount fields, LedgerCode has no value test. Only the hook can hide it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The lone Case Else matches every ViewMode, so Notspecified always means
                    ' visible, View mode included.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_ServiceType
    ' Type:     Guid
    '
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType() As Guid
        Get
            ' Design mode parses a literal Guid without consulting the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' As with LedgerCode, the result type is the non-nullable Guid, so a missing line
            ' gives the type's default value.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.ServiceType)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Label() As String
        Get
            Dim zResult As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ServiceType", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Visible() As Boolean
        Get
            ' Same as LedgerCode: no value test, so the field is shown in any mode unless the hook
            ' answers Hide.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_SourceType
    ' Type:     Byte
    '
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term6InvoiceLineID_SourceType() As Byte
        Get
            ' Design mode returns 0, which _Formatted renders as Manual.
            If Bootstrapper.IsDesignMode Then Return 0
            ' The result type is Byte, so Nothing converts to 0. A missing line therefore reads as
            ' Manual in _Formatted, the same as a stored 0.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.SourceType)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim zResult As String = ""
            ' Only when the hook declines is the byte mapped to the fixed English captions below.
            If UserGetFormattedValue("Term6InvoiceLineID_SourceType", zResult) Then Return zResult
            ' Each Case tests one exact value, so the order of the Cases does not matter. For
            ' example, 19 gives Delivery Charge and 2 gives Group Membership.
            Select Case Term6InvoiceLineID_SourceType
                Case 0 : Return "Manual"
                Case 1 : Return "Tuition Charge"
                Case 11 : Return "Audition"
                Case 12 : Return "Event Charge"
                Case 13 : Return "Study Charge"
                Case 15 : Return "Exam Session Charge"
                Case 16 : Return "Group Membership Extra"
                Case 17 : Return "Event Extra"
                Case 18 : Return "Exam Session Accompanist"
                Case 19 : Return "Delivery Charge"
                Case 2 : Return "Group Membership"
                Case 20 : Return "Exam Certificate Cost"
                Case 21 : Return "Resource Purchase"
                Case 3 : Return "Hire Charge"
                Case 4 : Return "School Contract"
                Case 5 : Return "Tuition Subsidy"
                Case 6 : Return "Hire Subsidy"
            End Select
            ' Reached for any byte with no Case, such as 7, 10, 14 or 22, so the field displays
            ' blank. These captions are literal text and do not go through XperiosLanguage the way
            ' the labels do.
            Return ""
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Label() As String
        Get
            Dim zResult As String = ""
            ' The hook may supply the caption; otherwise the text comes from XperiosLanguage under
            ' the key SourceType.
            If UserGetLabelDsc("Term6InvoiceLineID_SourceType", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Visible() As Boolean
        Get
            ' No zero test is applied here, so a SourceType of 0, shown as Manual, stays visible
            ' in View mode unless the hook hides it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gives per-option visibility for the Manual entry (value 0). Each per-option getter consults
    ''' only the hook, under the key Term6InvoiceLineID_SourceType_ followed by the option name. It
    ''' ignores both ViewMode and the current value, so Notspecified shows the option.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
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
    ''' Visibility of the Tuition Charge option (value 1); uses the same hook-only rule as Manual.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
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
    ''' Visibility of the Audition option (value 11); hook-only, and shown when Notspecified.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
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
    ''' Visibility of the Event Charge option (value 12); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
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
    ''' Visibility of the Study Charge option (value 13); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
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
    ''' Visibility of the Exam Session Charge option (value 15); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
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
    ''' Visibility of the Group Membership Extra option (value 16); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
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
    ''' Visibility of the Event Extra option (value 17); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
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
    ''' Visibility of the Exam Session Accompanist option (value 18); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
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
    ''' Visibility of the Delivery Charge option (value 19); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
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
    ''' Visibility of the Group Membership option (value 2); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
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
    ''' Visibility of the Exam Certificate Cost option (value 20); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamCertificateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamCertificateCost")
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
    ''' Visibility of the Resource Purchase option (value 21); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ResourcePurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ResourcePurchase")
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
    ''' Visibility of the Hire Charge option (value 3); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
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
    ''' Visibility of the School Contract option (value 4); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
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
    ''' Visibility of the Tuition Subsidy option (value 5); hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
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
    ''' Visibility of the Hire Subsidy option (value 6); hook-only rule. Any value not mapped in
    ''' _Formatted has no option getter here.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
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

    '
    ' Property: Term6InvoiceLineID_SourceID
    ' Type:     Guid?
    '
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term6InvoiceLineID_SourceID() As Guid?
        Get
            ' Design mode returns a parsed literal Guid, widened to Guid?.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Here the If operator's result type is Guid?, so a missing line gives a null rather
            ' than a default Guid. A null SourceID on the line passes through unchanged.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.SourceID)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Label() As String
        Get
            Dim zResult As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceID", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible() As Boolean
        Get
            ' Hook first. With Notspecified, View mode hides a null SourceID and other modes
            ' always show it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' For this nullable Guid, emptiness means Is Nothing. A missing line
                            ' or a null SourceID hides the field in View mode, while any non-null
                            ' Guid shows it.
                            If Term6InvoiceLineID_SourceID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_ActivityRate
    ' Type:     Guid?
    '
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate() As Guid?
        Get
            ' Design mode parses a literal Guid, widened to Guid?.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result type is Guid?, so a missing line and a null ActivityRate both come back
            ' as Nothing.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.ActivityRate)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim zResult As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            ' Hook first. With Notspecified, only View mode applies the null test below.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' A missing line or a null ActivityRate hides the field in View mode;
                            ' any non-null value shows it.
                            If Term6InvoiceLineID_ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_PupilID
    ' Type:     Guid?
    '
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term6InvoiceLineID_PupilID() As Guid?
        Get
            ' Design mode parses a literal Guid, widened to Guid?.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result type is Guid?, so a missing line gives Nothing, just as a null PupilID
            ' does.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.PupilID)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_PupilID_Label() As String
        Get
            Dim zResult As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_PupilID", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible() As Boolean
        Get
            ' Same rule as SourceID: the hook first, then in View mode a null PupilID hides the
            ' field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' Example: in View mode, a line with no pupil hides this field, while
                            ' in any other mode it stays visible.
                            If Term6InvoiceLineID_PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_PaidValue
    ' Type:     Decimal
    '
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term6InvoiceLineID_PaidValue() As Decimal
        Get
            ' Design mode returns 1, which keeps the View-mode zero test showing the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing line yields 0, so an unloaded line and a line with nothing paid look the
            ' same to _Visible.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, 0, Term6InvoiceLineID_DLInvoiceLineLK.PaidValue)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim zResult As String = ""
            ' The hook can replace the currency text; otherwise the culture-based c format
            ' applies.
            If UserGetFormattedValue("Term6InvoiceLineID_PaidValue", zResult) Then Return zResult
            Return String.Format("{0:c}", Term6InvoiceLineID_PaidValue)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_PaidValue_Label() As String
        Get
            Dim zResult As String = ""
            ' The hook may supply the caption; otherwise XperiosLanguage is asked for the key
            ' PaidValue with the literal Paid Value.
            If UserGetLabelDsc("Term6InvoiceLineID_PaidValue", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            ' Hook first. With Notspecified, View mode hides a zero paid value and other modes
            ' always show it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' Example: a line with goods 100 and paid 0 in View mode hides
                            ' PaidValue; once 25 is paid, the field shows.
                            If Term6InvoiceLineID_PaidValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Property: Term6InvoiceLineID_Reference
    ' Type:     String
    '
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term6InvoiceLineID_Reference() As String
        Get
            ' Design mode returns a fixed non-empty text, so the View-mode emptiness test shows
            ' the field.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            ' The result type is String, so a missing line gives Nothing rather than an empty
            ' string.
            Return If(Term6InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term6InvoiceLineID_DLInvoiceLineLK.Reference)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Reference_Label() As String
        Get
            Dim zResult As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Reference", zResult) Then Return zResult
            Return XperiosLanguage.GetLanguageString("Reference", "Reference")
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Reference_Visible() As Boolean
        Get
            ' Hook first. With Notspecified, View mode hides an empty reference and other modes
            ' always show it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ClientEnums.ViewModeEnum.View
                            ' As with Narrative, VB string equality makes Nothing equal "", so a
                            ' missing line and a null or empty Reference all hide the field in
                            ' View mode.
                            If Term6InvoiceLineID_Reference = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property



End Class
