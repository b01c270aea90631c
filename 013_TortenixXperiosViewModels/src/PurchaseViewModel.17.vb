' Exposes read-only display properties for invoice-line fields reached through two lookup view
' models, Term4InvoiceLineID_DLInvoiceLineLK and Term5InvoiceLineID_DLInvoiceLineLK. Value getters
' return a fixed placeholder when Bootstrapper.IsDesignMode is set. Otherwise they copy the field
' from the lookup, or fall back to a default when the lookup is Nothing. The _Label, _Formatted
' and _Visible getters first ask the UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility hooks, keyed by the property name, and compute a built-in result only
' when the hook does not decide. Several _Visible getters also read ViewMode and their own value
' getter, so they re-read the lookup on every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Gives the VAT amount as currency text. UserGetFormattedValue is handed result and returns
    ''' True when it has supplied its own text, and in that case its text is returned unchanged.
    ''' Only when it returns False is the {0:c} format applied, which uses the current culture's
    ''' currency symbol and decimal places; for example 12.5 becomes £12.50 under an en-GB culture
    ''' and $12.50 under en-US.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATValue", result) Then
                result = String.Format("{0:c}", Term4InvoiceLineID_VATValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc takes precedence. Without one, the language table is
    ''' asked for key VATValue, with VATValue as the fallback text when the key has no entry. Every
    ''' _Label property below repeats this two-step lookup with its own override key, language key
    ''' and default text, so a label change can be made by override, by language entry or here.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATValue", result) Then
                result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' is final. Notspecified falls through to the built-in rule, and any other enum value hides
    ''' the field. The built-in rule here hides the amount only when ViewMode is 0 and the amount is
    ''' zero; in every other ViewMode the field is shown even when the amount is zero.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' 0D is a Decimal literal, so in ViewMode 0 a VAT of 0.00 hides the field,
                        ' while any non-zero amount such as 0.01 or a negative credit shows it.
                        If Term4InvoiceLineID_VATValue = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Narrative text of the line behind the Term4 lookup; the attribute records table
    ''' tblDLInvoiceLine, column Narrative and a MaxLength of 1000. Design mode returns a literal
    ''' placeholder without touching the lookup. At run time a missing lookup yields Nothing rather
    ''' than an empty string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term4InvoiceLineID_Narrative As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Narrative Value)"
            Else
                ' The lookup property is read once into a local, so the Nothing check and the
                ' field read use the same instance even if the property computes its value on each
                ' access.
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.Narrative
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language fallback as the VAT label, with key Narrative and default text
    ''' Narrative.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Narrative", result) Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default rule for Notspecified: in ViewMode 0 the narrative is hidden when it is empty, and
    ''' in any other ViewMode it is always shown.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string = treats Nothing as equal to "", so in ViewMode 0 this hides
                        ' the field both for an empty narrative and when the Term4 lookup is
                        ' missing.
                        If Term4InvoiceLineID_Narrative = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Ledger code as a non-nullable Guid. Assigning Nothing to a Guid stores the type's default
    ''' value rather than a null reference, so this property never returns null, and callers cannot
    ''' use a null check to detect a missing lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.LedgerCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text adds a space, giving Ledger Code, while the language key stays LedgerCode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode has no value-based hiding rule. Notspecified shows it in every ViewMode, so only
    ''' a Hide from the hook, or an unexpected enum value, can hide it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Service type as a non-nullable Guid, read from the same Term4 lookup. As with LedgerCode, a
    ''' missing lookup gives the Guid default value rather than null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.ServiceType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key ServiceType with default text Service Type.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same as LedgerCode: Notspecified always shows the field, whatever ViewMode or value it has.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Source type code as a Byte. Both design mode and a missing lookup give 0, which the
    ''' formatter below renders as Manual, so a view with no Term4 line displays Manual.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term4InvoiceLineID_SourceType As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 0
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = 0
                Else
                    result = lineLookup.SourceType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric source type into display text when the hook supplies none. The codes are
    ''' not contiguous. Codes 7 to 10 and 14 have no case and fall to Case Else, which returns an
    ''' empty string, and so does any code above 21. For example, 12 gives Event Charge, 14 gives ""
    ''' and 21 gives Resource Purchase. These strings are fixed English literals and do not pass
    ''' through XperiosLanguage the way the labels do.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SourceType", result) Then
                Select Case Term4InvoiceLineID_SourceType
                    Case 0
                        result = "Manual"
                    Case 1
                        result = "Tuition Charge"
                    Case 2
                        result = "Group Membership"
                    Case 3
                        result = "Hire Charge"
                    Case 4
                        result = "School Contract"
                    Case 5
                        result = "Tuition Subsidy"
                    Case 6
                        result = "Hire Subsidy"
                    Case 11
                        result = "Audition"
                    Case 12
                        result = "Event Charge"
                    Case 13
                        result = "Study Charge"
                    Case 15
                        result = "Exam Session Charge"
                    Case 16
                        result = "Group Membership Extra"
                    Case 17
                        result = "Event Extra"
                    Case 18
                        result = "Exam Session Accompanist"
                    Case 19
                        result = "Delivery Charge"
                    Case 20
                        result = "Exam Certificate Cost"
                    Case 21
                        result = "Resource Purchase"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key SourceType with default text Source Type.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SourceType", result) Then
                result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the source type field as a whole. There is no value-based rule, so a code of 0
    ''' or an unmapped code is still shown when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The properties from here through HireSubsidy are per-option switches, one for each named
    ''' code in the formatter. Each one asks the hook with the field key plus an option suffix, such
    ''' as _Manual, and defaults to visible. None of them reads the current SourceType, so their
    ''' result does not change with the selected code.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 1, Tuition Charge; same Hide, Show, Notspecified and Case Else handling as
    ''' the Manual switch.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 11, Audition. The options are declared in a different order from their
    ''' numeric codes, so find an option by its key suffix, not by its position in the file.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 12, Event Charge.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 13, Study Charge.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 15, Exam Session Charge. Code 14 has neither a formatter case nor a switch.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 16, Group Membership Extra; its key differs from the Group Membership switch
    ''' only by the Extra suffix.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 17, Event Extra.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 18, Exam Session Accompanist.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 19, Delivery Charge.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 2, Group Membership, declared here after the codes in the teens rather than
    ''' next to Manual and Tuition Charge.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 20, Exam Certificate Cost.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 21, Resource Purchase, the highest code the formatter maps.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 3, Hire Charge.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 4, School Contract.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 5, Tuition Subsidy.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Switch for code 6, Hire Subsidy, the last of the per-option switches.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike LedgerCode, this is a nullable Guid. A missing lookup gives a Guid? with no value,
    ''' and the lookup's SourceID is passed through as it is. In design mode a parsed Guid is
    ''' assigned, so HasValue is True there.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term4InvoiceLineID_SourceID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.SourceID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key SourceID with default text Source ID.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SourceID", result) Then
                result = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the field is hidden when SourceID has no value, whether the lookup is missing
    ''' or the line's own SourceID is null. In design mode the placeholder has a value, so with
    ''' Notspecified the field is shown.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' HasValue is tested instead of comparing with a Guid, because a nullable
                        ' with no value must be told apart from one holding a value.
                        If Not Term4InvoiceLineID_SourceID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Activity rate as a nullable Guid, with the same design-mode, missing-lookup and pass-through
    ''' handling as SourceID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.ActivityRate
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key ActivityRate with default text Activity Rate.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_ActivityRate", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default rule: in ViewMode 0 the field is hidden when ActivityRate has no value; in other
    ''' ViewModes it is always shown.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Term4InvoiceLineID_ActivityRate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Pupil identifier as a nullable Guid. It is null when the Term4 lookup is missing or when the
    ''' line carries no pupil.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term4InvoiceLineID_PupilID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.PupilID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key PupilID with default text Pupil ID.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_PupilID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_PupilID", result) Then
                result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with SourceID, ViewMode 0 hides the field only when PupilID is null; a Show from the hook
    ''' still displays a null value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_PupilID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Term4InvoiceLineID_PupilID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reference text, with table and column recorded in the attribute and a MaxLength of 100.
    ''' Design mode gives a literal placeholder, and a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term4InvoiceLineID_Reference As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Reference Value)"
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.Reference
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key and default text are both Reference.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Reference_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Reference", result) Then
                result = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the reference is hidden when it is Nothing or empty, because VB string =
    ''' treats the two alike.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Reference_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Term4InvoiceLineID_Reference = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Calculation description, recorded with the largest MaxLength in this part of the class,
    ''' 10000. It follows the same design-mode placeholder and Nothing-on-missing-lookup pattern as
    ''' Narrative and Reference.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(CalculationDsc Value)"
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.CalculationDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key is CalculationDsc, but the default text is simply Calculation.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_CalculationDsc", result) Then
                result = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default rule: in ViewMode 0 the field is hidden when the description is Nothing or empty; in
    ''' other ViewModes it is shown.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Term4InvoiceLineID_CalculationDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' From here on, values come from a second lookup, Term5InvoiceLineID_DLInvoiceLineLK, which is
    ''' read and null-checked separately from the Term4 lookup. Term4 and Term5 fields can therefore
    ''' be present or missing independently. TransID is a non-nullable Guid, so a missing lookup
    ''' gives the Guid default value rather than null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term5InvoiceLineID_TransID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.TransID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key TransID with default text Trans ID.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_TransID", result) Then
                result = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' There is no value-based rule, so with Notspecified the TransID field is shown even when the
    ''' Term5 lookup is missing.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 and a missing lookup returns 0. Combined with the rule below, the
    ''' field is shown in design mode, but at run time in ViewMode 0 it is hidden when the lookup is
    ''' missing or the stored line number is 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = 0
                Else
                    result = lineLookup.TransLineNo
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key TransLineNo with default text Trans Line No.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_TransLineNo", result) Then
                result = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default rule: in ViewMode 0 a line number of 0 hides the field, while 1 or any other
    ''' non-zero number shows it; other ViewModes always show it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A zero from a missing lookup and a stored zero are treated alike here,
                        ' since the value getter returns 0 for both.
                        If Term5InvoiceLineID_TransLineNo = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' VAT code from the Term5 lookup as a non-nullable Guid. A missing lookup yields the Guid
    ''' default value rather than null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term5InvoiceLineID_VATCode As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lineLookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lineLookup Is Nothing Then
                    result = Nothing
                Else
                    result = lineLookup.VATCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Language key and default text are both VATCode, with no space added, following the VATValue
    ''' label.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_VATCode", result) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

End Class
