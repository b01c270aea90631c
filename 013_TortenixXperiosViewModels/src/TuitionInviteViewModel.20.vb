Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel
    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            ' Every _Visible property follows this rule. User code decides first: Show or Hide
            ' wins in every mode. Only Notspecified falls through to the mode and emptiness checks
            ' below.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Subsidy")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode hides an empty value. In every other mode the field shows
                    ' even when it is empty.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode the field shows only when TuitionApplicant_Subsidy is not
                        ' Nothing.
                        If Me.TuitionApplicant_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Any CheckVisibilityEnum value other than the three handled above hides the
                    ' field, whatever the mode.
                    Return False
            End Select
        End Get
    End Property
    'LK Record
    <VSEditor("tblTuitionApplicant", "SubsidyAmt")>
    Public ReadOnly Property TuitionApplicant_SubsidyAmt As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The value is read from the LK record. The design-mode value of 1 is non-zero, so the
            ' zero check in TuitionApplicant_SubsidyAmt_Visible keeps the field shown in a
            ' designer.
            Return Me.TuitionApplicant_TuitionApplicantLK?.SubsidyAmt
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SubsidyAmt_Formatted As String
        Get
            Dim S As String = ""
            ' When UserGetFormattedValue returns True, its text is used unchanged and no currency
            ' formatting is applied.
            If UserGetFormattedValue("TuitionApplicant_SubsidyAmt", S) Then Return S
            ' The "c" specifier uses the current culture's currency symbol and decimal digits. For
            ' example, 12.5 gives "£12.50" under en-GB and "$12.50" under en-US.
            Return $"{TuitionApplicant_SubsidyAmt:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SubsidyAmt_Label As String
        Get
            Dim S As String = ""
            ' A user-code label takes precedence. Otherwise the caption is looked up under the
            ' language key "SubsidyAmt", with "Subsidy Amt" as the fallback.
            If UserGetLabelDsc("TuitionApplicant_SubsidyAmt", S) Then Return S
            Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SubsidyAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SubsidyAmt")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' This is an exact comparison with zero. 0.00 equals 0 and hides the field
                        ' in View mode. Any non-zero amount, negative ones included, shows it.
                        If Me.TuitionApplicant_SubsidyAmt = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' Nothing when there is no LK record. The editor attribute caps the text at 255
            ' characters.
            Return Me.TuitionApplicant_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_DiscountDsc", S) Then Return S
            ' The key "DiscountDsc" falls back to "Discount". That is the same caption as the
            ' TuitionApplicant_Discount label, so both fields read alike unless a language string
            ' or user code tells them apart.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_DiscountDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A missing LK record
                        ' therefore hides the field in View mode, the same as an empty
                        ' description.
                        If Me.TuitionApplicant_DiscountDsc = "" Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            Return Me.TuitionApplicant_TuitionApplicantLK?.Discount
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim S As String = ""
            ' User-formatted text, when supplied, replaces the currency text in full.
            If UserGetFormattedValue("TuitionApplicant_Discount", S) Then Return S
            Return $"{TuitionApplicant_Discount:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_Discount", S) Then Return S
            ' The fallback caption matches the DiscountDsc fallback, so both fields can read
            ' "Discount".
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Discount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.TuitionApplicant_Discount = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_SiblingDiscountType As String
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            ' Nothing when there is no LK record. The editor attribute limits the type to one
            ' character.
            Return Me.TuitionApplicant_TuitionApplicantLK?.SiblingDiscountType
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscountType_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_SiblingDiscountType", S) Then Return S
            Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SiblingDiscountType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" compare equal here, so a type that is absent or blank
                        ' hides the field in View mode.
                        If Me.TuitionApplicant_SiblingDiscountType = "" Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "SiblingDiscountValue")>
    Public ReadOnly Property TuitionApplicant_SiblingDiscountValue As Single
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1F
            Return Me.TuitionApplicant_TuitionApplicantLK?.SiblingDiscountValue
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscountValue_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_SiblingDiscountValue", S) Then Return S
            ' There is no format specifier, so this Single prints in general format, not as
            ' currency. For example, 12.5 prints "12.5" under en-US and "12,5" under a culture
            ' with a decimal comma.
            Return $"{TuitionApplicant_SiblingDiscountValue}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscountValue_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_SiblingDiscountValue", S) Then Return S
            Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SiblingDiscountValue")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A Single compared exactly with 0. Only a true zero hides the field, so a
                        ' small value such as 0.001 still shows.
                        If Me.TuitionApplicant_SiblingDiscountValue = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "SiblingDiscount")>
    Public ReadOnly Property TuitionApplicant_SiblingDiscount As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            Return Me.TuitionApplicant_TuitionApplicantLK?.SiblingDiscount
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscount_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_SiblingDiscount", S) Then Return S
            ' User-formatted text, when supplied, replaces the currency text in full.
            Return $"{TuitionApplicant_SiblingDiscount:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscount_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_SiblingDiscount", S) Then Return S
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SiblingDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SiblingDiscount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.TuitionApplicant_SiblingDiscount = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_MultiDiscountType As String
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            ' Nothing when there is no LK record. The editor attribute limits the type to one
            ' character.
            Return Me.TuitionApplicant_TuitionApplicantLK?.MultiDiscountType
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscountType_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_MultiDiscountType", S) Then Return S
            ' An absent type gives an empty text.
            If TuitionApplicant_MultiDiscountType Is Nothing Then
                Return ""
            End If
            Dim Value As String = TuitionApplicant_MultiDiscountType
            Return ""
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscountType_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_MultiDiscountType", S) Then Return S
            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_MultiDiscountType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" compare equal here, so a type that is absent or blank
                        ' hides the field in View mode.
                        If Me.TuitionApplicant_MultiDiscountType = "" Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
    Public ReadOnly Property TuitionApplicant_MultiDiscountValue As Single
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1F
            Return Me.TuitionApplicant_TuitionApplicantLK?.MultiDiscountValue
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscountValue_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_MultiDiscountValue", S) Then Return S
            ' There is no format specifier, so this Single prints in general format, not as
            ' currency, unlike MultiDiscount below.
            Return $"{TuitionApplicant_MultiDiscountValue}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscountValue_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_MultiDiscountValue", S) Then Return S
            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_MultiDiscountValue")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A Single compared exactly with 0. Only a true zero hides the field in
                        ' View mode.
                        If Me.TuitionApplicant_MultiDiscountValue = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "MultiDiscount")>
    Public ReadOnly Property TuitionApplicant_MultiDiscount As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            Return Me.TuitionApplicant_TuitionApplicantLK?.MultiDiscount
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscount_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_MultiDiscount", S) Then Return S
            ' User-formatted text, when supplied, replaces the currency text in full.
            Return $"{TuitionApplicant_MultiDiscount:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscount_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_MultiDiscount", S) Then Return S
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_MultiDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_MultiDiscount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.TuitionApplicant_MultiDiscount = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property TuitionApplicant_GoodsValue As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            Return Me.TuitionApplicant_TuitionApplicantLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_GoodsValue_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_GoodsValue", S) Then Return S
            ' User-formatted text, when supplied, replaces the currency text in full.
            Return $"{TuitionApplicant_GoodsValue:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_GoodsValue_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_GoodsValue", S) Then Return S
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_GoodsValue")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A zero goods value hides the field in View mode. Negative values still
                        ' show.
                        If Me.TuitionApplicant_GoodsValue = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property TuitionApplicant_VATValue As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            Return Me.TuitionApplicant_TuitionApplicantLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATValue_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_VATValue", S) Then Return S
            ' User-formatted text, when supplied, replaces the currency text in full.
            Return $"{TuitionApplicant_VATValue:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATValue_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_VATValue", S) Then Return S
            ' The fallback caption is "VATValue", written like the key with no space.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_VATValue")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A zero VAT value hides the field in View mode. Negative values still
                        ' show.
                        If Me.TuitionApplicant_VATValue = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "LedgerCode")>
    Public ReadOnly Property TuitionApplicant_LedgerCode As Guid?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return New Guid?(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ' Nothing when there is no LK record. That is the only case in which the _Visible
            ' check hides the ledger code in View mode.
            Return Me.TuitionApplicant_TuitionApplicantLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LedgerCode_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_LedgerCode", S) Then Return S
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_LedgerCode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Only a missing value hides the field. Any Guid that is present shows it.
                        If Me.TuitionApplicant_LedgerCode Is Nothing Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' Nothing when there is no LK record. The editor attribute caps the text at 255
            ' characters.
            Return Me.TuitionApplicant_TuitionApplicantLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_Narrative", S) Then Return S
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Narrative")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" compare equal here, so an absent narrative hides the
                        ' field in View mode, the same as an empty one.
                        If Me.TuitionApplicant_Narrative = "" Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As DateTime?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no LK record. That hides the field in View mode and skips the
            ' date formatting.
            Return Me.TuitionApplicant_TuitionApplicantLK?.FinishDate
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_FinishDate", S) Then Return S
            ' With no finish date, no date text is built. The text returned is whatever S holds
            ' after the user-code call.
            If Me.TuitionApplicant_FinishDate Is Nothing Then Return S
            ' Month names come from CurrentUICulture. The currency fields take their culture from
            ' CurrentCulture through the interpolated strings, so the two can follow different
            ' languages when those cultures differ. The pattern gives a two-digit day, the
            ' culture's abbreviated month name and a two-digit year.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_FinishDate)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_FinishDate", S) Then Return S
            Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_FinishDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Only a missing date hides the field in View mode. Any date that is
                        ' present shows it.
                        If Me.TuitionApplicant_FinishDate Is Nothing Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As DateTime?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no LK record. That hides the field in View mode and skips the
            ' date formatting.
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_LeaveRequestNotificationDate", S) Then Return S
            If Me.TuitionApplicant_LeaveRequestNotificationDate Is Nothing Then Return S
            ' Same dd-MMM-yy pattern and UI culture as the finish date. A missing date returns S
            ' unformatted.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_LeaveRequestNotificationDate)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestNotificationDate", S) Then Return S
            ' The key is the full field name, but the fallback caption is only "Notification".
            Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_LeaveRequestNotificationDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.TuitionApplicant_LeaveRequestNotificationDate Is Nothing Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As DateTime?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no LK record. That hides the field in View mode and skips the
            ' date formatting.
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_LeaveRequestDate", S) Then Return S
            If Me.TuitionApplicant_LeaveRequestDate Is Nothing Then Return S
            ' Same dd-MMM-yy pattern and UI culture as the finish date. A missing date returns S
            ' unformatted.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_LeaveRequestDate)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestDate", S) Then Return S
            ' A user-code label takes precedence over the language lookup and its "Leave Request
            ' Date" fallback.
            Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_LeaveRequestDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.TuitionApplicant_LeaveRequestDate Is Nothing Then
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
End Class
