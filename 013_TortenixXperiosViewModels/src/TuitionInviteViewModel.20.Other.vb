' Lines of another version moved out of TuitionInviteViewModel.20.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionInviteViewModel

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

End Class
