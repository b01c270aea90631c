' Exposes read-only display fields of the service type record linked to this view model, mostly as
' a value getter paired with a label getter and a visibility getter. Every value getter reads
' ServiceType_ServiceTypeLK again on each call, returns a fixed sample when
' Bootstrapper.IsDesignMode is set, and otherwise falls back to False, Nothing or the type's
' default when no record is linked. Label and formatted getters first offer the key to a user hook
' (UserGetLabelDsc or UserGetFormattedValue) and only build their own text when the hook returns
' False. Visibility getters ask UserCodeCheckVisibility first and consult ViewMode only when no
' rule is set. In Create mode some of them also read their own value getter, so their result
' follows the linked record. None of these properties writes state; they only read members shared
' across the partial class.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums.CommonReturnValues
Imports Tortenix.Xperios.Core.WizardConfig
Imports Tortenix.Xperios.DataProxy.Annotations
Imports Tortenix.Xperios.DataProxy.Utility
Imports Tortenix.Xperios.Models.Models
Imports Tortenix.Xperios.ViewModels.Common

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region "ServiceType Properties"

    ''' <summary>
    ''' Resolves visibility for the key ServiceType_ProgressPupils. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright, and with no rule set the field is shown in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            ' The key passed is the property name minus its _Visible suffix, and each visibility
            ' getter in this region follows that scheme, so a renamed property needs its key
            ' string changed with it.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit rule the decision falls to ViewMode; here Create and every
                    ' other mode both yield True.
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, because each of those branches returns; such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this getter with table tblServiceType and column
    ''' ProgressPupilsAutomatically; later getters carry the same tag, some with a MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            ' In design mode the lookup is not touched at all and a fixed False is returned.
            If Bootstrapper.IsDesignMode Then Return False

            ' Read once into a local so the null test and the field read below use the same
            ' object, even if the lookup property would yield a different one on a second call.
            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' No linked service type gives False, which callers cannot tell apart from a record
            ' whose flag is unset.
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.ProgressPupilsAutomatically
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim outValue = ""
            ' When UserGetLabelDsc returns True, outValue is returned as that call left it.
            ' Otherwise the language table is asked for the key ProgressPupilsAutomatically, with
            ' the English text as the fallback argument.
            If UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Same resolution as ServiceType_ProgressPupils_Visible, under its own key: shown unless a
    ''' rule says Hide or an unhandled enum value comes back.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer-valued field; unlike the Boolean getters, its missing-record result below is the
    ''' Integer default rather than an explicit False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            ' Design mode returns the sample 1. Because it is non-zero, the Create-mode visibility
            ' test further down shows the field at design time.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' Returning Nothing from an Integer property yields 0, so a missing record and a
            ' stored period of 0 look identical to every caller.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.ProgressPupilsReminderPeriod
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike most visibility getters here, the Create branch depends on the current value, so this
    ''' result changes when the linked service type changes.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            ' In Create mode a period of 0 hides the field. For example, no linked
                            ' record gives 0 and the field is hidden, while a linked record with
                            ' period 3 shows it.
                            If ServiceType_ProgressPupilsReminderPeriod = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued field, so any value the lookup supplies must fit 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' Nothing converts to the Byte default 0 here, the same collapse of missing and zero
            ' as the Integer field above.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.ProgressPupilsTimeLimit
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Visible unless a Hide rule or an unhandled enum value applies; its Create branch, unlike the
    ''' reminder period's, does not test the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Holds bit flags, decoded by ServiceType_StartDateOption_Formatted: 1, 2 and 4 each add one
    ''' phrase.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' The design-mode sample 1 has only the lowest bit set, so the formatted getter shows
            ' just Start ASAP at design time.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' No linked record gives 0, and then no bit test in the formatted getter passes, so it
            ' renders an empty string.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.StartDateOption
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim outValue = ""
            ' A user-supplied formatted text wins; the bit decoding below runs only when
            ' UserGetFormattedValue returns False.
            If UserGetFormattedValue("ServiceType_StartDateOption", outValue) = False Then
                ' Bits are tested in ascending order, which fixes the phrase order. For example, 5
                ' (1 + 4) gives "Start ASAP And Start Next Term", and 3 gives "Start ASAP And
                ' Start of Term or Half Term".
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only once something has already been written, so a
                    ' single set bit yields its phrase alone, with no leading " And ".
                    If outValue <> "" Then outValue &= " And "
                    outValue &= "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If outValue <> "" Then outValue &= " And "
                    outValue &= "Start of Term or Half Term"
                End If
                ' Only bits 1, 2 and 4 are tested; higher bits are ignored, so a value of 8
                ' renders as an empty string.
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If outValue <> "" Then outValue &= " And "
                    outValue &= "Start Next Term"
                End If
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Label key StartDateOption; this caption is separate from the formatted text and from the
    ''' per-option visibility keys below.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the option field as a whole. Each flag also has its own _Visible getter below,
    ''' and this one does not consult them.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Start ASAP flag. With no rule set it returns True directly,
    ''' without looking at ViewMode as the field-level getters do.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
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
    ''' Same three-way rule as the Start ASAP option, under its own key; ViewMode plays no part in
    ''' these per-option getters.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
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
    ''' Third per-option getter. The three are independent, so a rule hiding one option leaves the
    ''' other two visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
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
    ''' Byte field read from the linked record; its missing-record result is 0, as with
    ''' StartDateOption.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.StartDateOverrun
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Shown unless a Hide rule or an unhandled enum value applies; neither view mode branch reads
    ''' the overrun value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Single-character code, limited by the tag to MaxLength 1 and decoded by
    ''' ServiceType_InvoiceFrequency_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns the code T, which the formatted getter decodes as Termly.
            If Bootstrapper.IsDesignMode Then Return "T"

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' As a String property this returns a true Nothing, not an empty string, when no
            ' record is linked; the formatted and visibility getters handle both.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim outValue = ""
            ' The code decoding below runs only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", outValue) = False Then
                ' Tested first so the Select below never receives Nothing; a missing record
                ' renders as an empty string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    outValue = ""
                Else
                    ' Only the codes T and Y have text: "T" gives "Termly" and "Y" gives "Yearly",
                    ' while any other code, including an empty one, gives an empty string.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            outValue = "Termly"
                        Case "Y"
                            outValue = "Yearly"
                        Case Else
                            outValue = ""
                    End Select
                End If
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            ' VB string equality treats Nothing as equal to "", so in Create mode
                            ' both a missing record and an empty code hide the field.
                            If ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Termly choice; with no rule set it returns True regardless of
    ''' ViewMode or the stored code.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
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
    ''' Per-option visibility for the Yearly choice, resolved the same way as Termly under its own
    ''' key.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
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
    ''' Boolean flag from the linked record; design mode and a missing record both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.AutoSchedule
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Shown unless a Hide rule or an unhandled enum value applies; the flag's own value is not
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read straight from the linked record, with False for design mode and for no
    ''' record.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.ProgressPupilsDiscountsReApply
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", outValue) = False Then
                ' The fallback English text is the spaced form of the key, "Progress Pupils
                ' Discounts Re Apply"; a user caption from UserGetLabelDsc replaces it.
                outValue = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the linked record; False when none is linked or in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.IncludeTimeInOfferEmails
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the linked record, with the same False fallbacks as the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.AllowOrganisations
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nothing here ties this flag to ServiceType_AllowOrganisations; each is read separately from
    ''' the same record, so both, one or neither may be True.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.AllowIndividuals
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so a missing record can be told apart from any stored identifier, which the
    ''' Create-mode visibility test relies on.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a parsed non-null Guid, so the Create-mode visibility test shows
            ' the field at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' Here Nothing stays a null Guid? rather than becoming a default value, unlike the
            ' Integer and Byte getters above.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            ' In Create mode the field is hidden when no activity type is set,
                            ' which includes the case where no service type record is linked.
                            If ServiceType_TeacherActivityType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Label getter for the Archive key; the language lookup uses the plain key Archive with the
    ''' same English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_Archive", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Shown unless a Hide rule or an unhandled enum value applies; the Create and other branches
    ''' both give True.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the linked record, False in design mode or with no record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.SendNewApplicationToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text limited by the tag to MaxLength 4000; only a label and a value-dependent
    ''' visibility accompany it.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' Design mode returns a bracketed placeholder naming the field. It is non-empty, so
            ' the Create-mode visibility test shows the field.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' A missing record gives a Nothing string, which the visibility test below treats as
            ' empty.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.WithdrawalRequestText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            ' In Create mode empty or missing text hides the field, because VB
                            ' string equality treats Nothing as "".
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the linked record, False in design mode or with no record.
    ''' </summary>
    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return False

            Return tmpLKValue.UseGenericEmailForSLA
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return outValue
        End Get
    End Property

    ''' <summary>
    ''' Shown unless a Hide rule or an unhandled enum value applies, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Subject text limited by the tag to MaxLength 200; design mode returns a bracketed
    ''' placeholder and a missing record returns Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SLASignRequestSubject Value)"

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.SLASignRequestSubject
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_SLASignRequestSubject", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return outValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditorViewMode.Create
                            ' In Create mode an empty or missing subject hides the field; Nothing
                            ' compares equal to "" here.
                            If ServiceType_SLASignRequestSubject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer field read from the linked record; the design-mode sample is 1, and a missing record
    ''' yields the Integer default 0.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmpLKValue = ServiceType_ServiceTypeLK
            ' As with the pupils reminder period, Nothing becomes 0 here, so no record and a
            ' stored 0 look the same.
            If tmpLKValue Is Nothing Then Return Nothing

            Return tmpLKValue.SLASignRequestReminderPeriod
        End Get
    End Property

    ''' <summary>
    ''' Label for the SLA reminder period, built like the other labels: the user caption from
    ''' UserGetLabelDsc first, then the language key SLASignRequestReminderPeriod with its English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim outValue = ""
            If UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", outValue) = False Then
                outValue = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return outValue
        End Get
    End Property

#End Region

End Class
