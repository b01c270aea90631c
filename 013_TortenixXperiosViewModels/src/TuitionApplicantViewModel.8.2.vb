Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Shadowed Sibling Properties"

#Region "HireID_Bursary1"

    Public ReadOnly Property HireID_Bursary1_Label As String
        Get
            Dim str = ""
            ' A user label stored under "HireID_Bursary1" takes precedence; otherwise the text
            ' comes from the language lookup for "Bursary1" with "Bursary 1" as its fallback
            ' argument. User overrides are keyed by these strings, so Label, Formatted and Visible
            ' must keep using the same key, and renaming the property does not rename the key.
            If Not UserGetLabelDsc("HireID_Bursary1", str) Then str = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1_Visible As Boolean
        Get
            ' Visibility rule shared by every field in this region. An explicit user Hide or Show
            ' always wins. With no user rule, View mode hides a field that has no value, and any
            ' other mode shows it even when empty so it can be filled in.
            Select Case UserCodeCheckVisibility("HireID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' A Guid? without a value counts as empty. Design mode returns a non-null
                        ' Guid, so the field stays visible in the designer.
                        If Not HireID_Bursary1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled, which
            ' hides the field.
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Bursary2"

    <VSEditor("tblHire", "Bursary2")> Public ReadOnly Property HireID_Bursary2 As Guid?
        Get
            ' Design mode returns a fixed sample so the designer can render the field without a
            ' linked hire record.
            If DesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional yields Nothing when no hire record is linked, and the View-mode
            ' check then hides the field.
            Return HireID_HireLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Bursary2", str) Then str = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If Not HireID_Bursary2.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Bursary1Amt"

    <VSEditor("tblHire", "Bursary1Amt")> Public ReadOnly Property HireID_Bursary1Amt As Decimal
        Get
            If DesignMode() Then
                ' The design-mode sample is nonzero, so the amount passes the View-mode zero check
                ' in the designer.
                Return 1D
            End If
            Return HireID_HireLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Formatted As String
        Get
            Dim str = ""
            ' "c" formats with the current culture's currency symbol and decimals, so 1D shows as
            ' "£1.00" under en-GB and "$1.00" under en-US.
            If Not UserGetFormattedValue("HireID_Bursary1Amt", str) Then str = $"{HireID_Bursary1Amt:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Bursary1Amt", str) Then str = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' Zero counts as empty, so a genuine zero amount is hidden in View mode
                        ' while a negative amount is still shown.
                        If HireID_Bursary1Amt = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Bursary2Amt"

    <VSEditor("tblHire", "Bursary2Amt")> Public ReadOnly Property HireID_Bursary2Amt As Decimal
        Get
            If DesignMode() Then
                Return 1D
            End If
            Return HireID_HireLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Formatted As String
        Get
            Dim str = ""
            If Not UserGetFormattedValue("HireID_Bursary2Amt", str) Then str = $"{HireID_Bursary2Amt:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Bursary2Amt", str) Then str = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If HireID_Bursary2Amt = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Subsidy"

    <VSEditor("tblHire", "Subsidy")> Public ReadOnly Property HireID_Subsidy As Guid?
        Get
            If DesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property HireID_Subsidy_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Subsidy", str) Then str = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If Not HireID_Subsidy.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_SubsidyAmt"

    <VSEditor("tblHire", "SubsidyAmt")> Public ReadOnly Property HireID_SubsidyAmt As Decimal
        Get
            If DesignMode() Then
                Return 1D
            End If
            Return HireID_HireLK?.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property HireID_SubsidyAmt_Formatted As String
        Get
            Dim str = ""
            If Not UserGetFormattedValue("HireID_SubsidyAmt", str) Then str = $"{HireID_SubsidyAmt:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SubsidyAmt_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_SubsidyAmt", str) Then str = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If HireID_SubsidyAmt = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_DiscountDsc"

    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)> Public ReadOnly Property HireID_DiscountDsc As String
        Get
            ' The design-mode sample is non-empty, so the field stays visible in View mode in the
            ' designer.
            If DesignMode() Then
                Return "(DiscountDsc Value)"
            End If
            Return HireID_HireLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property HireID_DiscountDsc_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_DiscountDsc", str) Then str = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' VB's string "=" treats Nothing as equal to "", so a description that is
                        ' Nothing, including when no hire record is linked, hides the field just
                        ' as an empty string does.
                        If HireID_DiscountDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Discount"

    <VSEditor("tblHire", "Discount")> Public ReadOnly Property HireID_Discount As Decimal
        Get
            If DesignMode() Then
                Return 1D
            End If
            Return HireID_HireLK?.Discount
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Formatted As String
        Get
            Dim str = ""
            If Not UserGetFormattedValue("HireID_Discount", str) Then str = $"{HireID_Discount:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Discount", str) Then str = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If HireID_Discount = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_SiblingDiscountType"

    <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)> Public ReadOnly Property HireID_SiblingDiscountType As String
        Get
            If DesignMode() Then
                Return "(SiblingDiscountType Value)"
            End If
            Return HireID_HireLK?.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscountType_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_SiblingDiscountType", str) Then str = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' The same rule applies here: Nothing or "" hides the field.
                        ' Whitespace-only text is not empty and keeps it visible.
                        If HireID_SiblingDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_SiblingDiscountValue"

    <VSEditor("tblHire", "SiblingDiscountValue")> Public ReadOnly Property HireID_SiblingDiscountValue As Single
        Get
            If DesignMode() Then
                Return 1.0!
            End If
            Return HireID_HireLK?.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscountValue_Formatted As String
        Get
            Dim str = ""
            ' With no format specifier the Single shows in the current culture's general format,
            ' for example 12.5 as "12.5" or "12,5", not as currency.
            If Not UserGetFormattedValue("HireID_SiblingDiscountValue", str) Then str = $"{HireID_SiblingDiscountValue}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscountValue_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_SiblingDiscountValue", str) Then str = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' Single compares exactly with 0, so any nonzero value, even 0.0001, keeps
                        ' the field visible.
                        If HireID_SiblingDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_SiblingDiscount"

    <VSEditor("tblHire", "SiblingDiscount")> Public ReadOnly Property HireID_SiblingDiscount As Decimal
        Get
            If DesignMode() Then
                Return 1D
            End If
            Return HireID_HireLK?.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscount_Formatted As String
        Get
            Dim str = ""
            If Not UserGetFormattedValue("HireID_SiblingDiscount", str) Then str = $"{HireID_SiblingDiscount:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscount_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_SiblingDiscount", str) Then str = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If HireID_SiblingDiscount = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_GoodsValue"

    <VSEditor("tblHire", "GoodsValue")> Public ReadOnly Property HireID_GoodsValue As Decimal
        Get
            If DesignMode() Then
                Return 1D
            End If
            Return HireID_HireLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Formatted As String
        Get
            Dim str = ""
            If Not UserGetFormattedValue("HireID_GoodsValue", str) Then str = $"{HireID_GoodsValue:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_GoodsValue", str) Then str = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If HireID_GoodsValue = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_VATValue"

    <VSEditor("tblHire", "VATValue")> Public ReadOnly Property HireID_VATValue As Decimal
        Get
            If DesignMode() Then
                Return 1D
            End If
            Return HireID_HireLK?.VATValue
        End Get
    End Property

    Public ReadOnly Property HireID_VATValue_Formatted As String
        Get
            Dim str = ""
            If Not UserGetFormattedValue("HireID_VATValue", str) Then str = $"{HireID_VATValue:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_VATValue_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_VATValue", str) Then str = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        If HireID_VATValue = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Narrative"

    <VSEditor("tblHire", "Narrative", MaxLength:=255)> Public ReadOnly Property HireID_Narrative As String
        Get
            If DesignMode() Then
                Return "(Narrative Value)"
            End If
            Return HireID_HireLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property HireID_Narrative_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Narrative", str) Then str = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' Nothing and "" both hide the narrative in View mode; any other text,
                        ' including spaces, shows it.
                        If HireID_Narrative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status"

    <VSEditor("tblHire", "Status", MaxLength:=1)> Public ReadOnly Property HireID_Status As String
        Get
            If DesignMode() Then
                ' "A" matches the Active case in HireID_Status_Formatted, so the designer shows
                ' "Active".
                Return "A"
            End If
            Return HireID_HireLK?.Status
        End Get
    End Property

    Public ReadOnly Property HireID_Status_Formatted As String
        Get
            Dim str = ""
            ' A user-formatted value replaces the whole mapping; the letter table is used only
            ' when no override exists for "HireID_Status".
            If Not UserGetFormattedValue("HireID_Status", str) Then
                Select Case HireID_Status
                    ' In a VB Select Case on strings, Case Nothing also matches "", so an empty
                    ' status code and a missing one both format as empty text.
                    Case Nothing
                        str = ""
                    Case "A"
                        str = "Active"
                    Case "C"
                        str = "Cancelled Application"
                    Case "D"
                        str = "Offer Declined"
                    Case "E"
                        str = "Evaluating"
                    Case "L"
                        str = "Considering"
                    Case "M"
                        str = "Modification Requested"
                    Case "O"
                        str = "Offered"
                    Case "R"
                        str = "RequestedCancellation"
                    Case "V"
                        str = "Validation Required"
                    Case "W"
                        str = "Waiting List"
                    ' Any code not listed above yields empty text rather than the raw letter, so a
                    ' new status code needs its own Case here to be displayed.
                    Case Else
                        str = ""
                End Select
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Status_Label As String
        Get
            Dim str = ""
            If Not UserGetLabelDsc("HireID_Status", str) Then str = XperiosLanguage.GetLanguageString("Status", "Status")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ApplyBehaviourTypeEnum.View Then
                        ' Nothing and "" both count as no status here, matching the empty text
                        ' that HireID_Status_Formatted gives them.
                        If HireID_Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_Active"

    ''' <summary>
    ''' Unlike the field flags, the status-option flags ignore ViewMode and the current status. With
    ''' no user rule set, each option is shown.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled.
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_Cancelled"

    Public ReadOnly Property HireID_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_OfferDeclined"

    Public ReadOnly Property HireID_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_Evaluating"

    Public ReadOnly Property HireID_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_Considering"

    Public ReadOnly Property HireID_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_ModificationRequested"

    Public ReadOnly Property HireID_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HireID_Status_Offered"

    Public ReadOnly Property HireID_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
