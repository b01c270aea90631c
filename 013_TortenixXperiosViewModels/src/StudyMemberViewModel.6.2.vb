' Exposes fields of the applicant record reached through AuditionApplicant_AuditionApplicantLK as
' read-only view-model properties, each with a value getter, a label, a visibility flag and, for
' numbers and dates, a formatted string. Every value getter returns a fixed non-empty value in
' design mode; otherwise it reads AuditionApplicant_AuditionApplicantLK on each access and falls
' back to Nothing or zero when that lookup is missing. The companion properties ask a user hook
' first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and apply the built-in
' default only when the hook returns False or Auto. Visibility reads the value getter, so in View
' mode under Auto a field with no lookup is hidden exactly like one that is empty or zero. No
' property has a setter, so nothing in this part changes state.
Option Explicit On
Option Strict On
Option Infer On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Nullable key taken from the lookup's VATCode, with the VSEditor attribute naming table
    ''' tblAuditionApplicant and column VATCode. Returning Nothing rather than a non-null Guid when
    ''' there is no lookup is what lets the Visible rule tell an absent value from a present one
    ''' through HasValue.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode As Guid?
        Get
            Dim result As Guid?
            ' Design mode is checked before the lookup is touched, so the designer never reads it
            ' and gets a value whose HasValue is True, which makes the Auto rule show the field in
            ' View mode.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local, so the null test and the field read below
                ' use the same instance within one call even if the property would return
                ' something else on a second read.
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.VATCode
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATCode_Label As String
        Get
            Dim result As String = ""
            ' The label hook gets the first chance; the returned text is whatever result holds
            ' after the call, starting from an empty string. Only when the hook returns False is
            ' XperiosLanguage asked, with the key VATCode and the text VATCode.
            If Not UserGetLabelDsc("AuditionApplicant_VATCode", result) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Example: the hook answers Auto, ViewMode is View and the lookup is missing, so
    ''' AuditionApplicant_VATCode is Nothing and the result is False; the same record in any other
    ''' view mode gives True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
        Get
            Dim result As Boolean
            ' Hide and Show win over the value-based Auto rule.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto only View mode looks at the value; every other view mode shows
                    ' the field whatever it holds.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AuditionApplicant_VATCode.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than Hide, Show or Auto hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Single, so a missing lookup yields 0.0 and cannot be told apart from a stored
    ''' rate of zero, unlike the Guid and Date fields in this class.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATRate")>
    Public ReadOnly Property AuditionApplicant_VATRate As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = 0.0F
                Else
                    result = lookup.VATRate
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook runs first; when it returns True its result is used unchanged
            ' and the fallback below is skipped.
            If Not UserGetFormattedValue("AuditionApplicant_VATRate", result) Then
                ' The plain {0} format uses the current culture, so a rate of 0.2 reads "0.2" in
                ' an English culture and "0,2" where the comma is the decimal separator; no
                ' percent sign, scaling or rounding is added.
                result = String.Format("{0}", AuditionApplicant_VATRate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_VATRate", result) Then
                result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact comparison with zero: in View mode under Auto a rate of 0.0,
                        ' whether stored or caused by a missing lookup, hides the field, while any
                        ' non-zero rate such as 0.05 shows it.
                        If AuditionApplicant_VATRate = 0.0F Then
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
    ''' Decimal goods value straight from the lookup; a missing lookup gives 0, which the Visible
    ''' rule treats the same as a stored zero.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "GoodsValue")>
    Public ReadOnly Property AuditionApplicant_GoodsValue As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.GoodsValue
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_GoodsValue", result) Then
                ' The c format uses the current culture rather than the UI culture used for the
                ' dates below, so 1234.5 shows as "$1,234.50" under en-US; the culture supplies
                ' the symbol, grouping and number of decimals.
                result = String.Format("{0:c}", AuditionApplicant_GoodsValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_GoodsValue", result) Then
                result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only an amount of exactly 0 hides the field in View mode under Auto;
                        ' 0.01 or any negative amount already shows it.
                        If AuditionApplicant_GoodsValue = 0D Then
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
    ''' Returns the lookup's stored VATValue as is; nothing here derives it from GoodsValue and
    ''' VATRate, so the three can disagree if the lookup's data does.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATValue")>
    Public ReadOnly Property AuditionApplicant_VATValue As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.VATValue
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_VATValue", result) Then
                ' Same currency formatting as GoodsValue, so both amounts share the current
                ' culture's symbol and precision when the hook does not intervene.
                result = String.Format("{0:c}", AuditionApplicant_VATValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_VATValue", result) Then
                result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero, including the zero produced when there is no lookup, hides the
                        ' amount in View mode under Auto.
                        If AuditionApplicant_VATValue = 0D Then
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
    ''' Nullable key read from the lookup; Nothing when there is no lookup, which the Visible rule
    ''' below relies on through HasValue.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property AuditionApplicant_InterestSource As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.InterestSource
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InterestSource_Label As String
        Get
            Dim result As String = ""
            ' Same two-step label lookup as the other fields, with the key InterestSource and the
            ' text Interest Source passed to XperiosLanguage.
            If Not UserGetLabelDsc("AuditionApplicant_InterestSource", result) Then
                result = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InterestSource_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is the only test, so any key that is present, whatever its
                        ' value, shows the field in View mode under Auto.
                        If Not AuditionApplicant_InterestSource.HasValue Then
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
    ''' Like the other Guid fields it has no formatted companion; only a label and a visibility flag
    ''' accompany it.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.AdditionalInformationForm
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing lookup and a stored Nothing both leave HasValue False and hide
                        ' the field in View mode under Auto.
                        If Not AuditionApplicant_AdditionalInformationForm.HasValue Then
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
    ''' Nullable date from the lookup; in design mode CDate parses a fixed string, so the value has
    ''' HasValue True and the field shows under Auto.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LeaveRequestDate
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", result) Then
                ' Without a date the fallback assigns nothing, so the returned string is whatever
                ' result holds after the hook, which begins empty; String.Format is never handed
                ' an empty Date? here.
                If AuditionApplicant_LeaveRequestDate.HasValue Then
                    ' Uses CurrentThread.CurrentUICulture with the pattern dd-MMM-yy: two-digit
                    ' day, the UI culture's abbreviated month name and a two-digit year, joined by
                    ' hyphens. The Date? can be passed directly because a nullable with a value
                    ' boxes to its Date, so the custom pattern applies.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The test is on the raw date, not on the formatted text, so a date shows
                        ' in View mode even when a hook formats it as an empty string.
                        If Not AuditionApplicant_LeaveRequestDate.HasValue Then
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
    ''' Free text whose attribute gives MaxLength 255; the getter neither trims nor checks length
    ''' and returns whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LeaveRequestInfo Value)"
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    ' Nothing rather than an empty string when there is no lookup; the Visible
                    ' rule below treats both the same.
                    result = Nothing
                Else
                    result = lookup.LeaveRequestInfo
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so both a missing
                        ' lookup and empty text hide the field in View mode under Auto; a text of
                        ' only spaces is not equal to "" and shows it.
                        If AuditionApplicant_LeaveRequestInfo = "" Then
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
    ''' Nullable key from the lookup's LeaveReason, following the same design-mode and
    ''' missing-lookup rules as the other Guid fields.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property AuditionApplicant_LeaveReason As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LeaveReason
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveReason", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode under Auto only when no key is present, either
                        ' because the lookup is missing or because it holds Nothing.
                        If Not AuditionApplicant_LeaveReason.HasValue Then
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
    ''' Text with MaxLength 255 in its attribute; returns Nothing without a lookup and the
    ''' design-mode text otherwise unused outside the designer.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LeaveReasonInfo Value)"
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LeaveReasonInfo
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same Nothing-equals-empty comparison as LeaveRequestInfo, so a missing
                        ' lookup hides this text in View mode under Auto.
                        If AuditionApplicant_LeaveReasonInfo = "" Then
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
    ''' Nullable finish date; the same CDate design-mode value and missing-lookup Nothing as the
    ''' other dates, so all three date fields behave alike under Auto.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property AuditionApplicant_FinishDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.FinishDate
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_FinishDate", result) Then
                If AuditionApplicant_FinishDate.HasValue Then
                    ' Same UI-culture dd-MMM-yy pattern as the other dates, so only the current UI
                    ' culture's month names change the output.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_FinishDate", result) Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing lookup gives Nothing here, so the finish date is hidden in
                        ' View mode under Auto rather than showing an empty date.
                        If Not AuditionApplicant_FinishDate.HasValue Then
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
    ''' Nullable date read from the lookup's ChangeRequestDate; no range or ordering against the
    ''' other dates is checked here.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ChangeRequestDate
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", result) Then
                ' The HasValue guard keeps the fallback from formatting a missing date, leaving
                ' the result as the hook left it.
                If AuditionApplicant_ChangeRequestDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", result) Then
                result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Shown in every mode other than View under Auto, even when the date is
                        ' missing.
                        If Not AuditionApplicant_ChangeRequestDate.HasValue Then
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
    ''' Longer text, with MaxLength 1000 in its attribute; the getter passes the lookup's text
    ''' through untouched.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ChangeRequestInfo Value)"
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ChangeRequestInfo
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", result) Then
                result = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" compare equal in VB, so this text is hidden in View mode
                        ' under Auto both when it is empty and when there is no lookup.
                        If AuditionApplicant_ChangeRequestInfo = "" Then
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
    ''' Text with MaxLength 10000 in its attribute; like the other text fields it has no formatted
    ''' companion, only a label and visibility.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Reason As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Reason Value)"
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Reason
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Reason", result) Then
                result = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under Auto an empty or missing reason hides the field; any
                        ' non-empty text, however short, shows it.
                        If AuditionApplicant_Reason = "" Then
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
    ''' Text with MaxLength 10000 in its attribute, read from the lookup's Experience with the same
    ''' design-mode and missing-lookup rules as Reason.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Experience As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Experience Value)"
            Else
                Dim lookup As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Experience
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Experience", result) Then
                result = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as Reason: the field is hidden in View mode under Auto only
                        ' when the text is Nothing or empty.
                        If AuditionApplicant_Experience = "" Then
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
End Class
