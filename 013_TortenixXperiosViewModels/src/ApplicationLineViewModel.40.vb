' Surfaces fields of the linked applicant record held in m_TransferedFrom_TuitionApplicantLK as
' read-only display properties on this partial view model. Most fields come as a group: a raw
' getter, an optional _Formatted string, a _Label string and a _Visible flag, and each companion
' reads the raw getter, so any change to how a value is sourced carries through to its formatting
' and visibility. The user-code hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility get the first say, and the built-in behaviour runs only when they
' decline. In design mode the raw getters return fixed placeholder values and never read the
' linked record.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Zendevio.Models

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Properties"

#Region "Parent Table items from TransferedFrom_TuitionApplicantLK - tblTuitionApplicant "

#Region "SubsidyAmt"

#End Region

#Region "DiscountDsc"
    ''' <summary>
    ''' The attribute pairs this property with the DiscountDsc column of tblTuitionApplicant and a
    ''' 255 maximum length, matching the other string fields in this group.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc As String
        Get
            ' Design mode returns a visible placeholder, so a layout can show text without any
            ' applicant record loaded.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' The null-conditional access yields Nothing when no linked record is set, rather than
            ' dereferencing a missing object.
            Return m_TransferedFrom_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property
    ''' <summary>
    ''' Builds the caption for the DiscountDsc field from the user-code hook or the language lookup.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DiscountDsc_Label As String
        Get
            ' strResult starts empty and is handed to the user-code hook, which may fill it; its
            ' Boolean result decides whether the language lookup runs.
            Dim strResult As String = ""
            ' Only when the hook returns False is the language string used, with the key
            ' DiscountDsc and the text Discount, so a user-code label always wins.
            If Not UserGetLabelDsc(NameOf(TransferedFrom_DiscountDsc), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' The user-code verdict is checked first; ForceFalse and ForceTrue ignore the value entirely,
    ''' and any verdict not matched by a Case falls through to the final Return False.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_DiscountDsc))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so in View mode both an
                        ' empty description and a missing linked record hide the field; in any
                        ' other view mode the field stays visible even when empty.
                        If TransferedFrom_DiscountDsc = "" Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "Discount"
    ''' <summary>
    ''' Numeric fields carry no MaxLength, only the table and column pairing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount As Decimal
        Get
            ' The design-mode placeholder is 1 rather than 0 so the zero test in the visibility
            ' check does not hide the field in a designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.Discount
        End Get
    End Property
    ''' <summary>
    ''' Produces display text for Discount, letting user code supply it before the default currency
    ''' formatting.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Discount_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_Discount), strResult) Then
                ' The "c" format with no provider uses the current culture's currency symbol and
                ' decimals, so 12.5 renders as £12.50 under en-GB and $12.50 under en-US.
                strResult = String.Format("{0:c}", TransferedFrom_Discount)
            End If

            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the language lookup keyed on Discount, the same text this key
    ''' returns for DiscountDsc.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Discount_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_Discount), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Same override order as the other visibility checks; only the availability test differs,
    ''' using a numeric zero test.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Discount_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_Discount))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero discount counts as unset, so in View mode a value of 0 is hidden
                        ' while 0.01 is shown; outside View mode even 0 stays visible.
                        If TransferedFrom_Discount = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "SiblingDiscountType"

#End Region

#Region "SiblingDiscountValue"

#End Region

#Region "SiblingDiscount"

#End Region

#Region "MultiDiscountType"

#End Region

#Region "MultiDiscountValue"

#End Region

#Region "MultiDiscount"

#End Region

#Region "GoodsValue"
    ''' <summary>
    ''' GoodsValue follows the Discount pattern: raw value, currency text, label and zero-hiding
    ''' visibility.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property TransferedFrom_GoodsValue As Decimal
        Get
            ' Placeholder 1 keeps the field visible in a designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Formatted As String
        Get
            Dim strResult As String = ""
            ' User code may replace the currency text, for example to show a different precision;
            ' otherwise the culture currency format applies.
            If Not UserGetFormattedValue(NameOf(TransferedFrom_GoodsValue), strResult) Then
                strResult = String.Format("{0:c}", TransferedFrom_GoodsValue)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_GoodsValue), strResult) Then
                ' The language key differs from the fallback text only by the space in Goods
                ' Value.
                strResult = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_GoodsValue))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a goods value of exactly 0 hides the field.
                        If TransferedFrom_GoodsValue = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "VATValue"
    ''' <summary>
    ''' VATValue uses the same four-property pattern as the other amounts.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property TransferedFrom_VATValue As Decimal
        Get
            ' Design mode returns 1 for the same visibility reason as the other numeric
            ' placeholders.
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_VATValue), strResult) Then
                ' VAT is shown with the currency format of the current culture, like the other
                ' amounts.
                strResult = String.Format("{0:c}", TransferedFrom_VATValue)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_VATValue), strResult) Then
                ' Here the key and the fallback text are the same string, so without a translation
                ' entry or user label the caption reads VATValue.
                strResult = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_VATValue))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A VAT of 0 in View mode hides the field, so lines without VAT show no
                        ' VAT row.
                        If TransferedFrom_VATValue = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "LedgerCode"

#End Region

#Region "Narrative"
    ''' <summary>
    ''' Narrative is a 255-character string field, handled like DiscountDsc with no _Formatted
    ''' companion.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_Narrative As String
        Get
            ' A bracketed placeholder marks the field as design-time data.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return m_TransferedFrom_TuitionApplicantLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_Narrative), strResult) Then
                ' The language lookup uses Narrative both as the key and as the text.
                strResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_Narrative))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with DiscountDsc, "" also matches Nothing, so a missing linked record
                        ' hides the narrative in View mode.
                        If TransferedFrom_Narrative = "" Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "FinishDate"
    ''' <summary>
    ''' Date fields are nullable, so "no value" is distinct from any real date.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TransferedFrom_FinishDate As Date?
        Get
            ' The placeholder is parsed from text by CType, which reads it under the current
            ' culture.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            Return m_TransferedFrom_TuitionApplicantLK?.FinishDate
        End Get
    End Property
    ''' <summary>
    ''' Formats FinishDate for display, leaving an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_FinishDate_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_FinishDate), strResult) Then
                ' The HasValue guard leaves strResult empty for a missing date; otherwise the
                ' pattern gives a two-digit day, the UI culture's abbreviated month name and a
                ' two-digit year, so the month text follows the user's UI language.
                If TransferedFrom_FinishDate.HasValue Then strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_FinishDate)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_FinishDate), strResult) Then
                ' The caption text Finish Date is the fallback when no user label or translation
                ' applies.
                strResult = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_FinishDate))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a nullable date, Is Nothing is True when it has no value, so a
                        ' missing finish date, or a missing linked record, hides the field in View
                        ' mode.
                        If TransferedFrom_FinishDate Is Nothing Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "LeaveRequestNotificationDate"
    ''' <summary>
    ''' LeaveRequestNotificationDate follows the FinishDate pattern exactly.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate As Date?
        Get
            ' The same culture-parsed design placeholder as FinishDate.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            Return m_TransferedFrom_TuitionApplicantLK?.LeaveRequestNotificationDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_LeaveRequestNotificationDate), strResult) Then
                ' Empty when no date is set; otherwise the same day, abbreviated month and
                ' two-digit year layout under the UI culture.
                If TransferedFrom_LeaveRequestNotificationDate.HasValue Then strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestNotificationDate)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_LeaveRequestNotificationDate), strResult) Then
                ' The fallback caption is the short word Notification rather than the full field
                ' name.
                strResult = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_LeaveRequestNotificationDate))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the notification date has no value.
                        If TransferedFrom_LeaveRequestNotificationDate Is Nothing Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "LeaveRequestDate"
    ''' <summary>
    ''' LeaveRequestDate exposes only the raw value here, with no formatted, label or visibility
    ''' companions in this region.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate As Date?
        Get
            ' The design-mode branch returns the same placeholder as the other dates.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Returns no value when either the linked record is missing or its date is unset, and
            ' callers cannot tell these two cases apart.
            Return m_TransferedFrom_TuitionApplicantLK?.LeaveRequestDate
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
