' Exposes fields of an event-delegate record, read through EventDelegate_EventDelegateLK, as
' read-only bindable properties on ReportPupilViewModel. Each value property returns a fixed
' placeholder in design mode. Otherwise it reads the matching member through the null-conditional
' operator, so a missing record gives the type's fallback or Nothing. The companion _Label,
' _Visible and _Formatted getters first ask the user-level hooks, keyed by NameOf of the value
' property, and only then fall back to language strings, the View-mode emptiness rule or currency
' formatting. Nothing is cached: every get re-evaluates the design-mode check, the record lookup
' and the user hooks.
Imports System.ComponentModel
Imports System.Data.Common

Imports System.Data.SqlTypes
Imports System.Text.Json.Serialization

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ParameterHelper.ParameterType
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

#Region "Table columns exposed as Propertys"


    ''' <summary>
    ''' Each column here has a value property and companion _Label and _Visible properties, and
    ''' amounts also have a _Formatted one. The companions pass NameOf(...) of the value property as
    ''' the key for user settings, so renaming a property changes which saved label, visibility or
    ''' format is looked up.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType2Qty_Label As String
        Get
            Dim sLbl As String = ""
            ' A user-defined label takes precedence. Otherwise the language string keyed by the
            ' column name is used, with the English text as the default when no translation
            ' exists.
            If (UserGetLabelDsc(NameOf(EventDelegate_DelegateType2Qty), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
            ' When UserGetLabelDsc returns True, the result is whatever the call left in sLbl,
            ' returned as is. The language lookup is skipped entirely in that case.
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateType2Qty_Visible As Boolean
        Get
            ' A Hide or Show setting from user code overrides everything else. With Notspecified,
            ' the field is shown, except in View mode where an empty value hides it. Edit mode
            ' therefore still shows empty fields so they can be filled in.
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_DelegateType2Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View is tested here. Every other ViewMode value, not just Edit, falls
                    ' through to Return True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' In View mode a zero count hides the field, but a negative count
                            ' still shows it.
                            If EventDelegate_DelegateType2Qty = 0 Then Return False
                    End Select
                    ' Reaching this line means the value was non-zero or the mode was not View.
                    Return True
            End Select
            ' This is reached only for a CheckVisibilityEnum value not handled above, so any such
            ' value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments give a table and column name. In this region MaxLength is supplied
    ''' only on the String properties, never on numeric, Guid or Boolean ones.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType3Qty")>
    Public ReadOnly Property EventDelegate_DelegateType3Qty As Integer
        Get
            ' In design mode a fixed value is returned and the lookup record is never read, so the
            ' designer can render without data.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder 1 is non-zero, so in View mode the _Visible rule below keeps
                ' this field shown in the designer rather than hiding it.
                Return 1
            Else
                ' If the lookup record is Nothing, ?. yields Nothing and If substitutes 0. A
                ' missing record and a stored zero count therefore give the same result: for
                ' example, no record in View mode gives 0, and _Visible returns False.
                Return If(EventDelegate_EventDelegateLK?.DelegateType3Qty, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This uses the same precedence as the DelegateType2Qty label. The language key is
    ''' "DelegateType3Qty" and the English default is "Delegate Type 3 Qty".
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType3Qty_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_DelegateType3Qty), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Each call reads EventDelegate_DelegateType3Qty again, which repeats the design-mode check
    ''' and the record lookup. The visibility result therefore follows the current record and is
    ''' never cached.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType3Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_DelegateType3Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' A zero count, including the 0 that stands in for a missing record,
                            ' hides the field here. Any non-zero count, positive or negative,
                            ' keeps it visible.
                            If EventDelegate_DelegateType3Qty = 0 Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DelegateType4Qty follows the same pattern as DelegateType3Qty: a design-mode placeholder of
    ''' 1, and 0 when the record is missing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType4Qty")>
    Public ReadOnly Property EventDelegate_DelegateType4Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The If fallback turns a missing record into 0, so the Integer property never
                ' fails on a Nothing lookup.
                Return If(EventDelegate_EventDelegateLK?.DelegateType4Qty, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateType4Qty_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_DelegateType4Qty), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateType4Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_DelegateType4Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' For example, with Notspecified, View mode and a stored count of 3,
                            ' this test fails and the getter returns True.
                            If EventDelegate_DelegateType4Qty = 0 Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the count properties, this one is a Guid? and has no If fallback, so Nothing passes
    ''' straight through to callers.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Remission")>
    Public ReadOnly Property EventDelegate_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The parsed constant is a Guid? that has a value, so the Is Nothing test in
                ' _Visible is False and the field stays shown in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing lookup record makes ?. produce Nothing, and that is exactly the case
                ' _Visible hides in View mode.
                Return EventDelegate_EventDelegateLK?.Remission
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Remission_Label As String
        Get
            Dim sLbl As String = ""
            ' Both the language key and the English default are "Remission".
            If (UserGetLabelDsc(NameOf(EventDelegate_Remission), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the counts, but the empty test for this nullable Guid is Nothing. Only a
    ''' missing value hides the field in View mode.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Any Guid that has a value keeps the field visible. The value itself
                            ' is not checked.
                            If EventDelegate_Remission Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Subsidy")>
    Public ReadOnly Property EventDelegate_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Subsidy follows the Remission pattern: nullable, no fallback, and Nothing when
                ' the record is missing.
                Return EventDelegate_EventDelegateLK?.Subsidy
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Subsidy_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_Subsidy), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_Subsidy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Only a Subsidy of Nothing hides the field in View mode. Any Guid
                            ' that has a value keeps it shown.
                            If EventDelegate_Subsidy Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property EventDelegate_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is non-empty, so the View-mode empty test in _Visible does
                ' not hide this field in the designer.
                Return "(DiscountDsc Value)"
            Else
                ' With no If fallback, a missing record returns Nothing. The _Visible test treats
                ' that the same as a blank description.
                Return EventDelegate_EventDelegateLK?.DiscountDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DiscountDsc_Label As String
        Get
            Dim sLbl As String = ""
            ' The English default "Discount" is the same text as the Discount amount label. Only
            ' the language keys ("DiscountDsc" and "Discount") or a user label separate the two.
            If (UserGetLabelDsc(NameOf(EventDelegate_DiscountDsc), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' VB's = treats Nothing as equal to an empty string. A null column, or
                            ' a missing lookup record via ?., therefore hides the field just as an
                            ' empty string does.
                            If EventDelegate_DiscountDsc = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Discount")>
    Public ReadOnly Property EventDelegate_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode 1 is converted to Decimal. With no user format, _Formatted shows
                ' it as one unit of the current culture's currency, for example "£1.00" under
                ' en-GB.
                Return 1
            Else
                ' The 0D literal keeps the fallback a Decimal. A missing record becomes 0D, so it
                ' formats as a zero currency amount and, in View mode, is hidden.
                Return If(EventDelegate_EventDelegateLK?.Discount, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-defined format takes precedence. Otherwise the amount is shown as currency.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Discount_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' UserGetFormattedValue is asked first, keyed by the value property's name. The
            ' currency format below is used only when that call returns False.
            If UserGetFormattedValue(NameOf(EventDelegate_Discount), sFormatted) = False Then
                ' The "c" format uses the current culture. For example, 1234.5 under en-GB becomes
                ' "£1,234.50", with the symbol, separators and two decimals all taken from the
                ' culture.
                sFormatted = $"{EventDelegate_Discount:c}"
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Discount_Label As String
        Get
            Dim sLbl As String = ""
            ' The key is "Discount", which differs from the "DiscountDsc" key used by the
            ' description label above, even though the English defaults match.
            If (UserGetLabelDsc(NameOf(EventDelegate_Discount), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' In View mode only an exact zero discount hides the field. A negative
                            ' amount still shows.
                            If EventDelegate_Discount = 0 Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Narrative", MaxLength:=255)>
    Public ReadOnly Property EventDelegate_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                ' Narrative returns the record's text unchanged, or Nothing when
                ' EventDelegate_EventDelegateLK is Nothing.
                Return EventDelegate_EventDelegateLK?.Narrative
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Narrative_Label As String
        Get
            Dim sLbl As String = ""
            ' Both the language key and the English default are "Narrative".
            If (UserGetLabelDsc(NameOf(EventDelegate_Narrative), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Nothing and an empty string both hide this field in View mode, as
                            ' for DiscountDsc.
                            If EventDelegate_Narrative = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows up to 10000 characters here, compared with 255 for DiscountDsc and
    ''' Narrative. The getter itself neither truncates nor checks the length.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Reason", MaxLength:=10000)>
    Public ReadOnly Property EventDelegate_Reason As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reason Value)"
            Else
                ' A missing record gives Nothing, which the _Visible test treats as empty.
                Return EventDelegate_EventDelegateLK?.Reason
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Reason_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_Reason), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("Reason", "Reason")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_Reason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Nothing and an empty string both hide this field in View mode, even
                            ' though the column allows up to 10000 characters.
                            If EventDelegate_Reason = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Experience", MaxLength:=10000)>
    Public ReadOnly Property EventDelegate_Experience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Experience Value)"
            Else
                ' Experience uses the same pattern as Reason: the record's text, or Nothing when
                ' no record is loaded.
                Return EventDelegate_EventDelegateLK?.Experience
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Experience_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_Experience), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("Experience", "Experience")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_Experience))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' As with Reason, both Nothing and an empty string hide the field in
                            ' View mode. Any other text shows it.
                            If EventDelegate_Experience = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "VATCode")>
    Public ReadOnly Property EventDelegate_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The If fallback substitutes Guid.Empty for a missing record, so this
                ' non-nullable property never returns Nothing. _Visible does not test the value at
                ' all.
                Return If(EventDelegate_EventDelegateLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_VATCode_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_VATCode), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' There is no empty test for this property, because a non-nullable Guid has no Nothing state.
    ''' With Notspecified the field shows in every mode.
    ''' </summary>
    Public ReadOnly Property EventDelegate_VATCode_Visible As Boolean
        Get
            ' Only the user-code setting can hide VATCode. Neither ViewMode nor the value is
            ' consulted.
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VATCode is shown in View mode as well, whatever its value.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblEvent, yet the value is read from the same
    ''' EventDelegate_EventDelegateLK object as the tblEventDelegate columns. Every property in this
    ''' region shares that one lookup source.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_EventDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EventDsc Value)"
            Else
                Return EventDelegate_EventDelegateLK?.EventDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_EventDsc_Label As String
        Get
            Dim sLbl As String = ""
            ' The key is "EventDsc", and the English default is "Event" rather than the column
            ' name.
            If (UserGetLabelDsc(NameOf(EventDelegate_EventDsc), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_EventDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Nothing and an empty string both hide the event description in View
                            ' mode.
                            If EventDelegate_EventDsc = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventDelegate_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid.Empty replaces a missing record here, just as it does for VATCode.
                Return If(EventDelegate_EventDelegateLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ServiceType_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_ServiceType), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Like VATCode, this non-nullable Guid has no empty test. With Notspecified the field is
    ''' always shown.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventDelegate_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' AcademicYear also falls back to Guid.Empty, so a missing record cannot be told
                ' apart from a stored Guid.Empty by this property.
                Return If(EventDelegate_EventDelegateLK?.AcademicYear, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_AcademicYear_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_AcademicYear), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified the non-nullable AcademicYear is always shown. No value, in any mode,
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property EventDelegate_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute points at tblServiceType, but the value still comes from
    ''' EventDelegate_EventDelegateLK.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return EventDelegate_EventDelegateLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ServiceTypeDsc_Label As String
        Get
            Dim sLbl As String = ""
            ' The default text matches the ServiceType label. Only the language key
            ' ("ServiceTypeDsc" vs "ServiceType") or a user label can tell the two apart on
            ' screen.
            If (UserGetLabelDsc(NameOf(EventDelegate_ServiceTypeDsc), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_ServiceTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Unlike ServiceType, this description is hidden in View mode when it
                            ' is Nothing or empty.
                            If EventDelegate_ServiceTypeDsc = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property EventDelegate_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode 1 is converted to Byte. _Visible does not depend on it, because
                ' the category is always shown under Notspecified.
                Return 1
            Else
                ' CByte(0) keeps both operands of If as Byte, so the result is Byte without a
                ' narrowing conversion. A missing record gives 0.
                Return If(EventDelegate_EventDelegateLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ServiceTypeCategory_Label As String
        Get
            Dim sLbl As String = ""
            ' The key is "ServiceTypeCategory", with "Service Type Category" as the English
            ' default.
            If (UserGetLabelDsc(NameOf(EventDelegate_ServiceTypeCategory), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' A Byte cannot be Nothing, so there is no empty test. With Notspecified the category is
    ''' always shown, including a value of 0.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_ServiceTypeCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' FirstName comes from the lookup record, even though the attribute names
                ' tblContact. A missing record gives Nothing.
                Return EventDelegate_EventDelegateLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_FirstName_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_FirstName), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' Nothing and an empty string both hide the first name in View mode.
                            If EventDelegate_FirstName = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' LastName uses the same lookup and Nothing result as FirstName.
                Return EventDelegate_EventDelegateLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LastName_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_LastName), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' As with FirstName, Nothing or an empty last name hides the field in
                            ' View mode only.
                            If EventDelegate_LastName = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property EventDelegate_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value is False, which is the same as the fallback for a missing
                ' record.
                Return False
            Else
                ' The If fallback turns a missing record into False, so callers cannot tell it
                ' apart from a stored False.
                Return If(EventDelegate_EventDelegateLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_BlockAllCommunication_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(NameOf(EventDelegate_BlockAllCommunication), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state. With Notspecified the flag shows in every mode, whether it is
    ''' True or False.
    ''' </summary>
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' TransValue is a Decimal? with no fallback, unlike Discount. A missing record stays Nothing
    ''' rather than becoming zero.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property EventDelegate_TransValue As Decimal?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The 1 is widened to Decimal?, so in design mode _Formatted shows a currency
                ' amount of one and _Visible keeps the field shown.
                Return 1
            Else
                ' Here ?. on a missing record yields Nothing. That Nothing reaches both
                ' _Formatted, which renders it blank, and _Visible, which keeps it shown.
                Return EventDelegate_EventDelegateLK?.TransValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-defined format takes precedence over the currency default.
    ''' </summary>
    Public ReadOnly Property EventDelegate_TransValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(EventDelegate_TransValue), sFormatted) = False Then
                ' String formatting renders a null Decimal? as an empty string. A missing amount
                ' therefore appears blank rather than as a zero currency value.
                sFormatted = $"{EventDelegate_TransValue:c}"
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property EventDelegate_TransValue_Label As String
        Get
            Dim sLbl As String = ""
            ' The key is "TransValue", and the English default splits it into "Trans Value".
            If (UserGetLabelDsc(NameOf(EventDelegate_TransValue), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_TransValue_Visible As Boolean
        Get
            ' The user-code check comes first. A Hide or Show setting decides the result before
            ' the null-aware zero test below is reached.
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate_TransValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.View
                            ' When TransValue is Nothing, the comparison with 0 yields Nothing,
                            ' and If treats that as False. A null amount therefore stays visible
                            ' in View mode, and only an exact zero hides it.
                            If EventDelegate_TransValue = 0 Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PaidValue mirrors TransValue: a nullable Decimal read from the lookup record without a
    ''' fallback.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property EventDelegate_PaidValue As Decimal?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing record returns Nothing, so the formatted text is blank instead of a
                ' zero amount.
                Return EventDelegate_EventDelegateLK?.PaidValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' This follows the same order as TransValue: a user format first, then currency.
    ''' </summary>
    Public ReadOnly Property EventDelegate_PaidValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' UserGetFormattedValue is keyed by NameOf(EventDelegate_PaidValue), so renaming the
            ' property changes which saved format is looked up.
            If UserGetFormattedValue(NameOf(EventDelegate_PaidValue), sFormatted) = False Then
                ' A null PaidValue formats as an empty string. For example, 50 under en-GB gives
                ' "£50.00".
                sFormatted = $"{EventDelegate_PaidValue:c}"
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property EventDelegate_PaidValue_Label As String
        Get
            Dim sLbl As String = ""
            ' The fallback key is "PaidValue", with "Paid Value" as the English default.
            If (UserGetLabelDsc(NameOf(EventDelegate_PaidValue), sLbl) = False) Then sLbl = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            ' sLbl holds either the user-defined label or the language string, because the
            ' fallback runs only when UserGetLabelDsc returns False.
            Return sLbl
        End Get
    End Property


#End Region

End Class
