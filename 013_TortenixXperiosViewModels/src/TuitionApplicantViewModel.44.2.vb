' Exposes, as read-only view-model properties, the fields of an earlier tuition application that
' this one progressed from, all read through ProgressedFrom_TuitionApplicantLK. Each field has a
' value getter, a caption getter and a visibility getter, and most also have a display-text
' getter. All of them consult user-code hooks first and fall back to built-in behaviour only when
' no hook answers. Value getters return fixed placeholders in design mode; otherwise they read the
' linked record with null-conditional access. Nothing is cached, so every read recomputes from the
' linked record, the view mode and the hooks.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "ProgressedFrom_SubsidyAmt - ""tblTuitionApplicant.SubsidyAmt"""
    ''' <summary>
    ''' Display text for the subsidy amount. The :c fallback formats with the thread's current
    ''' culture, so 1234.5 shows as "$1,234.50" under en-US but with another symbol and other
    ''' separators elsewhere. The date properties further down use the UI culture instead.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
        Get
            Dim strReturn As String = ""
            ' When UserGetFormattedValue returns True, the built-in format is skipped and the
            ' getter returns whatever strReturn holds after the call. Every _Formatted getter here
            ' follows this pattern.
            If Not (UserGetFormattedValue("ProgressedFrom_SubsidyAmt", strReturn)) Then
                strReturn = $"{ProgressedFrom_SubsidyAmt:c}"
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Caption for the subsidy amount. A user-level label takes priority; the language lookup below
    ''' runs only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_SubsidyAmt", strReturn)) Then
                ' Passes the resource key "SubsidyAmt" together with the default text "Subsidy
                ' Amt". Every _Label getter in this class uses the same key-plus-default pattern.
                strReturn = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Worked example: with Smart visibility in View mode and an amount of 0, the field is hidden.
    ''' With 25, or in any view mode other than View, it is shown. An explicit Hide or Show ignores
    ''' the amount.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible As Boolean
        Get
            ' The hook's verdict is checked first, so Hide and Show override the value test below.
            ' Only Smart lets the data decide.
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    ' Only View mode hides an empty value. In every other ViewMode the field stays
                    ' visible whatever it holds.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If ProgressedFrom_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' A hook result other than Hide, Show or Smart hides the field. The same
                ' fallthrough ends every _Visible getter in this class.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ProgressedFrom_DiscountDsc - ""tblTuitionApplicant.DiscountDsc"""
    ''' <summary>
    ''' Tags the property with the tblTuitionApplicant table, its DiscountDsc column and a maximum
    ''' length of 255, matching the region title.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_DiscountDsc As String
        Get
            ' In design mode no linked record is loaded, so a non-empty placeholder is returned.
            ' Because it is non-empty, Smart visibility shows the field in the designer even in
            ' View mode.
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return "(DiscountDsc Value)"
            Else
                ' The null-conditional read yields Nothing when no earlier application is linked,
                ' instead of throwing.
                Return ProgressedFrom_TuitionApplicantLK?.DiscountDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_DiscountDsc", strReturn)) Then
                ' The default text "Discount" is the same one the Discount caption uses, but the
                ' key differs. The two captions can therefore be translated separately.
                strReturn = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DiscountDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "", so this hides the field both when
                        ' the earlier application's discount description is blank and when no
                        ' earlier application is linked at all.
                        If ProgressedFrom_DiscountDsc = "" Then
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
#End Region
#Region "ProgressedFrom_Discount - ""tblTuitionApplicant.Discount"""
    ''' <summary>
    ''' Decimal column DiscountDsc's sibling: the discount amount, tagged with
    ''' tblTuitionApplicant.Discount and no length limit.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property ProgressedFrom_Discount As Decimal
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                ' Design mode returns 1 rather than 0. The value is then non-zero, so Smart
                ' visibility and the currency format both have something to display in the
                ' designer.
                Return 1
            Else
                ' Reads the Discount of the earlier application through the same null-conditional
                ' link as the other fields.
                Return ProgressedFrom_TuitionApplicantLK?.Discount
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_Discount", strReturn)) Then
                ' Currency format using the current culture. For example, 12.5 renders as "$12.50"
                ' under en-US.
                strReturn = $"{ProgressedFrom_Discount:c}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_Discount", strReturn)) Then
                strReturn = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Discount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' An exact test against zero on a Decimal. 0.00 hides the field in View
                        ' mode, while any non-zero value, negative ones included, keeps it
                        ' visible.
                        If ProgressedFrom_Discount = 0 Then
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
#End Region
#Region "ProgressedFrom_SiblingDiscountType - ""tblTuitionApplicant.SiblingDiscountType"""
    ''' <summary>
    ''' MaxLength 1 limits this column to a single character.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType As String
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                ' The placeholder is longer than the one-character column allows, but it is only
                ' returned in design mode.
                Return "(SiblingDiscountType Value)"
            Else
                ' Nothing when no earlier application is linked. The Smart check below treats that
                ' the same as a blank code.
                Return ProgressedFrom_TuitionApplicantLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_SiblingDiscountType", strReturn)) Then
                ' Caption key "SiblingDiscountType", with "Sibling Discount Type" as the default
                ' text.
                strReturn = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as "", so a missing earlier
                        ' application hides the type in View mode just as a blank one does.
                        If ProgressedFrom_SiblingDiscountType = "" Then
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
#End Region
#Region "ProgressedFrom_SiblingDiscountValue - ""tblTuitionApplicant.SiblingDiscountValue"""
    ''' <summary>
    ''' This value is a Single, unlike the Decimal money fields around it. Its display text
    ''' therefore uses no currency format.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "SiblingDiscountValue")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue As Single
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                ' Reads SiblingDiscountValue of the linked record via the null-conditional
                ' operator.
                Return ProgressedFrom_TuitionApplicantLK?.SiblingDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_SiblingDiscountValue", strReturn)) Then
                ' With no format specifier, interpolation uses the Single's default string form in
                ' the current culture. For example, 2.5 shows as "2.5" under en-US and as "2,5"
                ' under de-DE.
                strReturn = $"{ProgressedFrom_SiblingDiscountValue}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_SiblingDiscountValue", strReturn)) Then
                strReturn = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' The Single is compared with integer 0 by widening, so only an exact zero
                        ' hides it. A small value such as 0.01 still shows the field in View mode.
                        If ProgressedFrom_SiblingDiscountValue = 0 Then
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
#End Region
#Region "ProgressedFrom_SiblingDiscount - ""tblTuitionApplicant.SiblingDiscount"""
    ''' <summary>
    ''' Decimal sibling-discount amount, tagged with tblTuitionApplicant.SiblingDiscount.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "SiblingDiscount")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount As Decimal
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                ' The design-mode placeholder of 1 keeps the field visible and formatted in the
                ' designer.
                Return 1
            Else
                Return ProgressedFrom_TuitionApplicantLK?.SiblingDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_SiblingDiscount", strReturn)) Then
                ' Same culture-driven currency text as the other money fields. For example, 7
                ' becomes "$7.00" under en-US.
                strReturn = $"{ProgressedFrom_SiblingDiscount:c}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_SiblingDiscount", strReturn)) Then
                strReturn = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode under Smart visibility only when the amount is
                        ' exactly zero.
                        If ProgressedFrom_SiblingDiscount = 0 Then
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
#End Region
#Region "ProgressedFrom_MultiDiscountType - ""tblTuitionApplicant.MultiDiscountType"""
    ''' <summary>
    ''' Single-character type column tagged with tblTuitionApplicant.MultiDiscountType and a
    ''' MaxLength of 1.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType As String
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return "(MultiDiscountType Value)"
            Else
                ' Yields Nothing when the link is empty, like the other text fields.
                Return ProgressedFrom_TuitionApplicantLK?.MultiDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Formatted As String
        Get
            Dim strReturn As String = ""
            ' User code is asked first for the display text of this type code.
            If Not (UserGetFormattedValue("ProgressedFrom_MultiDiscountType", strReturn)) Then
                If ProgressedFrom_MultiDiscountType Is Nothing Then
                    strReturn = ""
                Else
                    Dim value As String = ProgressedFrom_MultiDiscountType
                    strReturn = ""
                End If
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_MultiDiscountType", strReturn)) Then
                ' Caption key "MultiDiscountType", with "Multi Discount Type" as the default text.
                strReturn = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscountType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as "", so a missing earlier
                        ' application and a blank code both hide the field in View mode.
                        If ProgressedFrom_MultiDiscountType = "" Then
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
#End Region
#Region "ProgressedFrom_MultiDiscountValue - ""tblTuitionApplicant.MultiDiscountValue"""
    ''' <summary>
    ''' A Single value like SiblingDiscountValue, tagged with
    ''' tblTuitionApplicant.MultiDiscountValue.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue As Single
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                ' Reads MultiDiscountValue from the earlier application via the null-conditional
                ' link.
                Return ProgressedFrom_TuitionApplicantLK?.MultiDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_MultiDiscountValue", strReturn)) Then
                ' Default culture-specific number text with no currency symbol. For example, 10
                ' shows as "10".
                strReturn = $"{ProgressedFrom_MultiDiscountValue}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_MultiDiscountValue", strReturn)) Then
                strReturn = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscountValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact-zero test on a Single. Any non-zero value keeps the field visible.
                        If ProgressedFrom_MultiDiscountValue = 0 Then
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
#End Region
#Region "ProgressedFrom_MultiDiscount - ""tblTuitionApplicant.MultiDiscount"""
    ''' <summary>
    ''' Decimal multi-discount amount, tagged with tblTuitionApplicant.MultiDiscount.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "MultiDiscount")>
    Public ReadOnly Property ProgressedFrom_MultiDiscount As Decimal
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                ' Comes from the linked record's MultiDiscount.
                Return ProgressedFrom_TuitionApplicantLK?.MultiDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_MultiDiscount", strReturn)) Then
                ' Currency text in the current culture. For example, 3.456 renders as "$3.46"
                ' under en-US, because :c defaults to the culture's two decimal places.
                strReturn = $"{ProgressedFrom_MultiDiscount:c}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_MultiDiscount", strReturn)) Then
                strReturn = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero amount hides the field only when Smart visibility meets View
                        ' mode.
                        If ProgressedFrom_MultiDiscount = 0 Then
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
#End Region
#Region "ProgressedFrom_GoodsValue - ""tblTuitionApplicant.GoodsValue"""
    ''' <summary>
    ''' Decimal goods value, tagged with tblTuitionApplicant.GoodsValue.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property ProgressedFrom_GoodsValue As Decimal
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                ' Read through the same null-conditional link as the other fields.
                Return ProgressedFrom_TuitionApplicantLK?.GoodsValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_GoodsValue", strReturn)) Then
                ' Currency format with the current culture. A value of 100 shows as "$100.00"
                ' under en-US.
                strReturn = $"{ProgressedFrom_GoodsValue:c}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GoodsValue_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_GoodsValue", strReturn)) Then
                ' Caption key "GoodsValue", with "Goods Value" as the default text.
                strReturn = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_GoodsValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact zero hides the field in View mode under Smart visibility. Negative
                        ' values are still shown.
                        If ProgressedFrom_GoodsValue = 0 Then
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
#End Region
#Region "ProgressedFrom_VATValue - ""tblTuitionApplicant.VATValue"""
    ''' <summary>
    ''' Decimal VAT amount, tagged with tblTuitionApplicant.VATValue.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property ProgressedFrom_VATValue As Decimal
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                ' Comes from the VATValue of the earlier application.
                Return ProgressedFrom_TuitionApplicantLK?.VATValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_VATValue", strReturn)) Then
                ' Currency text in the current culture, like the other Decimal amounts here.
                strReturn = $"{ProgressedFrom_VATValue:c}"
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_VATValue", strReturn)) Then
                ' Here the default caption text is the key itself, "VATValue", with no space
                ' added.
                strReturn = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_VATValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A VAT amount of exactly zero hides the field when Smart visibility
                        ' applies in View mode.
                        If ProgressedFrom_VATValue = 0 Then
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
#End Region
#Region "ProgressedFrom_LedgerCode - ""tblTuitionApplicant.LedgerCode"""
    ''' <summary>
    ''' A nullable Guid, tagged with tblTuitionApplicant.LedgerCode. Emptiness is therefore tested
    ''' with HasValue rather than against zero or "".
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "LedgerCode")>
    Public ReadOnly Property ProgressedFrom_LedgerCode As System.Nullable(Of System.Guid)
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read returns a Nullable without a value when no earlier
                ' application is linked.
                Return ProgressedFrom_TuitionApplicantLK?.LedgerCode
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LedgerCode_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_LedgerCode", strReturn)) Then
                ' Caption key "LedgerCode", with "Ledger Code" as the default text.
                strReturn = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LedgerCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Smart visibility hides the code in View mode whenever it has no value,
                        ' including when nothing is linked.
                        If Not ProgressedFrom_LedgerCode.HasValue Then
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
#End Region
#Region "ProgressedFrom_Narrative - ""tblTuitionApplicant.Narrative"""
    ''' <summary>
    ''' Free-text narrative column with a MaxLength of 255, tagged with
    ''' tblTuitionApplicant.Narrative.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Narrative As String
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                ' The non-empty placeholder keeps the narrative visible in the designer.
                Return "(Narrative Value)"
            Else
                ' Nothing when no earlier application is linked.
                Return ProgressedFrom_TuitionApplicantLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Narrative_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_Narrative", strReturn)) Then
                strReturn = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Narrative")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing and "" as equal, so a missing link and a blank
                        ' narrative both hide the field in View mode.
                        If ProgressedFrom_Narrative = "" Then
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
#End Region
#Region "ProgressedFrom_FinishDate - ""tblTuitionApplicant.FinishDate"""
    ''' <summary>
    ''' Nullable date, tagged with tblTuitionApplicant.FinishDate. Emptiness is tested with
    ''' HasValue.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property ProgressedFrom_FinishDate As System.Nullable(Of Date)
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                ' Design mode returns a fixed placeholder date so the designer has a formatted
                ' value to show.
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional read yields a Nullable without a value when nothing is
                ' linked.
                Return ProgressedFrom_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_FinishDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_FinishDate", strReturn)) Then
                ' Without a value the text stays "", so an empty date never reaches String.Format.
                If ProgressedFrom_FinishDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year. The month name comes from CurrentUICulture, so it follows
                    ' the UI language rather than the formatting culture the currency fields use.
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_FinishDate)
                End If
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_FinishDate_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_FinishDate", strReturn)) Then
                ' Caption key "FinishDate", with "Finish Date" as the default text.
                strReturn = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_FinishDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue decides Smart visibility: a date that is not set hides the
                        ' field in View mode.
                        If Not ProgressedFrom_FinishDate.HasValue Then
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
#End Region
#Region "ProgressedFrom_LeaveRequestNotificationDate - ""tblTuitionApplicant.LeaveRequestNotificationDate"""
    ''' <summary>
    ''' Nullable date, tagged with tblTuitionApplicant.LeaveRequestNotificationDate.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate As System.Nullable(Of Date)
        Get
            If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            Else
                ' No value when the earlier application is absent, which the HasValue checks below
                ' rely on.
                Return ProgressedFrom_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetFormattedValue("ProgressedFrom_LeaveRequestNotificationDate", strReturn)) Then
                ' This guard leaves the text empty for an unset date, as in the finish-date
                ' property.
                If ProgressedFrom_LeaveRequestNotificationDate.HasValue Then
                    ' Same dd-MMM-yy pattern with UI-culture month names, so both date fields on
                    ' this view model look alike.
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim strReturn As String = ""
            If Not (UserGetLabelDsc("ProgressedFrom_LeaveRequestNotificationDate", strReturn)) Then
                ' The default caption is the short text "Notification", not a spaced-out form of
                ' the key.
                strReturn = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestNotificationDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Smart
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode under Smart visibility only when no notification
                        ' date is set.
                        If Not ProgressedFrom_LeaveRequestNotificationDate.HasValue Then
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
#End Region

End Class
