' Exposes fields of the group-member record linked to this exam record as read-only view
' properties. Each value is read through the GroupMemberID_GroupMemberLK lookup with the ?.
' operator. Around each value sit companion properties that each try a user hook first and use a
' built-in rule only when the hook declines. _Label asks UserGetLabelDsc, then falls back to a
' language-string lookup. _Formatted asks UserGetFormattedValue, then falls back to a fixed
' format. _Visible asks UserCodeCheckVisibility, then falls back to a rule on ViewMode and whether
' the value is filled. In design mode the value properties return fixed samples instead of
' touching the lookup, and none of the properties caches anything, so every read recomputes from
' the lookup and hooks.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamRecordViewModel

#Region "Virtual Field Properties"

    ''' <summary>
    ''' Visibility for GroupMemberID_LeaveReasonInfo, following the same three-step rule as every
    ''' _Visible property in this region: an explicit hook answer wins, then the view mode, then
    ''' whether the value is filled.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Visible As Boolean
        Get
            ' The hook is keyed by the property name through NameOf, so renaming the value
            ' property also changes the key the hook receives and any user code matching the old
            ' name stops applying.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only when the hook has no opinion does the built-in rule apply; Hide and Show
                ' above return without looking at the value at all.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In any view mode other than Normal an unspecified field is shown even when
                    ' empty, so the field stays laid out in those modes.
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' In VB a Nothing string compares equal to "", so both a null and an empty
                    ' value count as unfilled and hide the field in Normal mode.
                    Return GroupMemberID_LeaveReasonInfo <> ""
                ' Any enum value other than the three handled falls through to hidden, so a new
                ' visibility option added to the enum hides every field until handled here.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags the property with the tblGroupMember table and LeaveReason column names; the getter
    ''' below reads the value from the lookup rather than from the table directly.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As Guid?
        Get
            ' Design mode returns before the lookup is touched, giving a parsed GUID so that
            ' HasValue is True and the Visible companion shows the field in a designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When the lookup is Nothing the ?. operator yields a Guid? with no value instead of
            ' throwing, which the Visible rule then treats as unfilled.
            Return GroupMemberID_GroupMemberLK?.LeaveReason
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_LeaveReason_Label As String
        Get
            Dim Value As String = ""
            ' UserGetLabelDsc is handed Value to fill and reports whether it supplied a label;
            ' only when it returns False is the language lookup used, with the key LeaveReason and
            ' the English text as its fallback.
            If Not UserGetLabelDsc("GroupMemberID_LeaveReason", Value) Then
                Value = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            ' When the hook returns True, whatever it left in Value is returned as is, which is
            ' the initial empty string if the hook did not set it.
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' For a Guid? value the Normal-mode test rests on HasValue alone, so the field
                    ' shows as soon as any reference is present.
                    Return GroupMemberID_LeaveReason.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As Date
        Get
            ' The design sample is text converted implicitly to Date, so how it is read follows
            ' the current culture's date rules.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return GroupMemberID_GroupMemberLK?.ApplicationDateTime
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted As String
        Get
            Dim Value As String = ""
            ' A user override for the formatted text is tried first, under the same key as the
            ' label hook; the built-in pattern below is only a fallback.
            If Not UserGetFormattedValue("GroupMemberID_ApplicationDateTime", Value) Then
                ' This pattern is applied under the UI culture, whereas the currency properties
                ' below use the current culture. It yields a two-digit day, abbreviated month name
                ' and two-digit year joined by hyphens, with the month name in the UI language.
                Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ApplicationDateTime", Value) Then
                Value = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Comparing a Date with Nothing compares it with the default Date value, so
                    ' only that default counts as unfilled and any other date shows the field in
                    ' Normal mode.
                    Return GroupMemberID_ApplicationDateTime <> Nothing
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is recorded on the attribute alongside the table and column; this getter
    ''' enforces no length itself.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            ' The design sample is non-empty text, so the Visible companion's filled test passes
            ' while designing.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            ' A missing lookup gives Nothing here, which the Visible rule treats the same as an
            ' empty string.
            Return GroupMemberID_GroupMemberLK?.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationRef_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ApplicationRef", Value) Then
                Value = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Same string rule as above: null or empty hides the reference in Normal mode.
                    Return GroupMemberID_ApplicationRef <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a parsed GUID for the same reason as the other Guid? fields, so
            ' the field renders as filled in a designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields a Guid? without a value when the lookup is absent or the column holds none.
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationForm
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", Value) Then
                Value = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Shown in Normal mode only when a form reference is present.
                    Return GroupMemberID_AdditionalInformationForm.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 is recorded on the attribute, far longer than the other text columns here,
    ''' since this holds XML text.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            ' Returns the raw XML text; any display shaping happens only in the _Formatted
            ' companion.
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationXML
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("GroupMemberID_AdditionalInformationXML", Value) Then
                ' With no user override, the raw XML text goes to FormatXMLContent and its result
                ' is returned unchanged.
                Value = FormatXMLContent(GroupMemberID_AdditionalInformationXML)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AdditionalInformationXML", Value) Then
                ' Fallback label key and text follow the column name; a user label under the
                ' GroupMemberID_AdditionalInformationXML key replaces them.
                Value = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AdditionalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Visibility tests the raw XML text, not the formatted output, so the field
                    ' shows whenever the text is non-empty, whatever FormatXMLContent would
                    ' produce.
                    Return GroupMemberID_AdditionalInformationXML <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Guid?
        Get
            ' Design-mode sample so the applicant reference renders as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Absent lookup gives a Guid? without a value, hiding the field in Normal mode.
            Return GroupMemberID_GroupMemberLK?.AuditionApplicant
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AuditionApplicant", Value) Then
                Value = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Same HasValue rule as the other Guid? fields.
                    Return GroupMemberID_AuditionApplicant.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Guid?
        Get
            ' Design-mode sample avoids the lookup while designing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The debtor reference is taken straight from the lookup; no check here ties it to any
            ' other field.
            Return GroupMemberID_GroupMemberLK?.Debtor
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Debtor_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Debtor", Value) Then
                Value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Hidden in Normal mode unless a debtor reference is present.
                    Return GroupMemberID_Debtor.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property GroupMemberID_ActivityRate As Guid?
        Get
            ' Design-mode sample for the rate reference.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read-only mirror of the lookup's ActivityRate; absent lookup gives no value.
            Return GroupMemberID_GroupMemberLK?.ActivityRate
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_ActivityRate_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ActivityRate", Value) Then
                Value = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Shown in Normal mode only when a rate reference exists.
                    Return GroupMemberID_ActivityRate.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property GroupMemberID_Bursary1 As Guid?
        Get
            ' Design-mode sample for the first bursary reference.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing here links a bursary reference to its amount below; each is read from the
            ' lookup on its own.
            Return GroupMemberID_GroupMemberLK?.Bursary1
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Bursary1_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary1", Value) Then
                Value = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' The first bursary reference shows in Normal mode whenever it is set, even if
                    ' its amount is zero.
                    Return GroupMemberID_Bursary1.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property GroupMemberID_Bursary2 As Guid?
        Get
            ' Design-mode sample for the second bursary reference.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.Bursary2
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Bursary2_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary2", Value) Then
                Value = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Visibility of the second bursary does not depend on the first; each field is
                    ' judged alone.
                    Return GroupMemberID_Bursary2.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property GroupMemberID_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1 so the currency text and the non-zero Visible test both have a
            ' sample to show.
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupMemberID_GroupMemberLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary1Amt_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("GroupMemberID_Bursary1Amt", Value) Then
                ' The {0:c} format with no provider uses the current culture. For example, 1234.5
                ' under an English culture becomes 1,234.50 with that culture's currency symbol,
                ' and negative amounts take the culture's negative currency pattern.
                Value = String.Format("{0:c}", GroupMemberID_Bursary1Amt)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary1Amt_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary1Amt", Value) Then
                Value = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Zero counts as unfilled, so an amount of exactly 0 is hidden in Normal mode
                    ' while any other amount, negative ones included, is shown.
                    Return GroupMemberID_Bursary1Amt <> 0
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property GroupMemberID_Bursary2Amt As Decimal
        Get
            ' Same design sample as the first bursary amount, so both currency fields render in a
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupMemberID_GroupMemberLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary2Amt_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("GroupMemberID_Bursary2Amt", Value) Then
                ' Currency text under the current culture, as for the first bursary amount; a user
                ' override replaces it entirely.
                Value = String.Format("{0:c}", GroupMemberID_Bursary2Amt)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary2Amt_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary2Amt", Value) Then
                Value = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' As with the first amount, only a zero amount hides the field in Normal mode.
                    Return GroupMemberID_Bursary2Amt <> 0
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property GroupMemberID_Remission As Guid?
        Get
            ' Design-mode sample for the remission reference.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Absent lookup or empty column gives a Guid? without a value.
            Return GroupMemberID_GroupMemberLK?.Remission
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Remission_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Remission", Value) Then
                Value = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Shown in Normal mode only when a remission reference exists.
                    Return GroupMemberID_Remission.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column is DiscountDsc, a text field capped at MaxLength:=255 on the attribute; the
    ''' numeric discount is a separate property below.
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return GroupMemberID_GroupMemberLK?.DiscountDsc
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_DiscountDsc_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_DiscountDsc", Value) Then
                ' The fallback text here is Discount, the same text the numeric Discount label
                ' falls back to, so without user labels the two fields read alike even though
                ' their keys differ.
                Value = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' A null or empty description hides the field in Normal mode, regardless of
                    ' the numeric discount's value.
                    Return GroupMemberID_DiscountDsc <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property GroupMemberID_Discount As Decimal
        Get
            ' Design mode returns 1 so the discount renders as a non-zero currency sample.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read from the lookup like the bursary amounts; no arithmetic combines the discount
            ' with them here.
            Return GroupMemberID_GroupMemberLK?.Discount
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Discount_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("GroupMemberID_Discount", Value) Then
                ' Current-culture currency format, as with the bursary amounts; a user override
                ' under the GroupMemberID_Discount key takes precedence.
                Value = String.Format("{0:c}", GroupMemberID_Discount)
            End If
            Return Value
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Discount_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Discount", Value) Then
                ' Shares its fallback text with DiscountDsc; only the hook key and language key
                ' tell the two labels apart.
                Value = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' A zero discount hides the field in Normal mode; any non-zero value shows it.
                    Return GroupMemberID_Discount <> 0
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text narrative with MaxLength:=255 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' Absent lookup gives Nothing, treated as unfilled by the Visible rule.
            Return GroupMemberID_GroupMemberLK?.Narrative
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Narrative_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Narrative", Value) Then
                Value = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Null or empty narrative hides the field in Normal mode only.
                    Return GroupMemberID_Narrative <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Longer free text, MaxLength:=4000 on the attribute; the getter returns it unchanged and has
    ''' no formatted companion.
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Experience As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Experience Value)"
            ' Raw text from the lookup, with no trimming or formatting applied here.
            Return GroupMemberID_GroupMemberLK?.Experience
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Experience_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Experience", Value) Then
                Value = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Experience))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Whitespace-only text is not empty, so it still counts as filled and shows
                    ' the field.
                    Return GroupMemberID_Experience <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text reason with MaxLength:=4000 recorded on the attribute, read the same way as
    ''' Experience.
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Reason As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            ' Absent lookup gives Nothing, which hides the field in Normal mode.
            Return GroupMemberID_GroupMemberLK?.Reason
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Reason_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Reason", Value) Then
                Value = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Reason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> TortenixCoreEnums.WebFormModeEnum.Normal Then Return True
                    ' Last of the string fields: null or empty hides the reason in Normal mode,
                    ' while any other mode still shows it when the hook is unspecified.
                    Return GroupMemberID_Reason <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
