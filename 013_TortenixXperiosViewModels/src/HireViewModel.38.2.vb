Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Note: PID Do not include PID on progress models"
#Region "Bursary1Amt"

    ''' <summary>
    ''' This is a read-only mirror of a tblHire column, read from the hire that this one was
    ''' progressed from. It has no setter, so edits never flow back to that record.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
        Get
            ' Design mode returns a fixed nonzero sample. The CheckContent rule would otherwise
            ' hide a zero whenever the view is read-only.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.Bursary1Amt
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim _str As String = ""
            ' The user-override key is the property name, taken through NameOf. Renaming the
            ' property changes the key, so overrides held under the old name stop applying. The
            ' currency fallback below runs only when no override is found.
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_Bursary1Amt), _str) Then
                ' The "c" format follows the current culture. 1234.5 shows as "£1,234.50" under
                ' en-GB and as "$1,234.50" under en-US. The design-mode value of 1 shows as
                ' "£1.00" under en-GB.
                _str = $"{ProgressedFrom_Bursary1Amt:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim _lbl As String = ""
            ' The override key is the same NameOf key used for the formatted value and for
            ' visibility, so one property name carries all three overrides. Without an override,
            ' the label comes from the language string named after the column.
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Bursary1Amt), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get
            ' Every Visible property in this class uses this rule. A user setting of HideOnServer
            ' or ShowOnServer decides the result on its own. CheckContent shows the field in every
            ' view mode except ReadOnly, where an empty value hides it.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Zero hides the field only in read-only mode. A negative amount is
                        ' nonzero and stays visible.
                        If ProgressedFrom_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This is reached for any visibility result other than the three handled above, so an
            ' unrecognised result hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "Bursary2Amt"
    ''' <summary>
    ''' This follows the same pattern as Bursary1Amt: user overrides come first, then currency
    ''' formatting, then the language label.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.Bursary2Amt
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_Bursary2Amt), _str) Then
                _str = $"{ProgressedFrom_Bursary2Amt:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Bursary2Amt), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ProgressedFrom_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Subsidy"
    <VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property ProgressedFrom_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_HireLK?.Subsidy
            End If
        End Get
    End Property

    ''' <summary>
    ''' Subsidy is the only field in this class with no Formatted property.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Subsidy_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Subsidy), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Subsidy))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' This is Nothing both when there is no progressed-from hire and when that
                        ' hire's Subsidy is Nothing. Either case hides the field in read-only
                        ' mode.
                        If ProgressedFrom_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SubsidyAmt"
    ''' <summary>
    ''' SubsidyAmt is kept separately from the Subsidy reference above. Each is shown or hidden on
    ''' its own value.
    ''' </summary>
    <VSEditor("tblHire", "SubsidyAmt")>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.SubsidyAmt
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_SubsidyAmt), _str) Then
                _str = $"{ProgressedFrom_SubsidyAmt:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SubsidyAmt), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_SubsidyAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ProgressedFrom_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "DiscountDsc"
    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is nonblank, so the field stays visible in a
                ' read-only design view.
                Return "(DiscountDsc Value)"
            Else
                Return Me.ProgressedFrom_HireLK?.DiscountDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_DiscountDsc), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VB's = on strings treats Nothing and "" as equal. So a missing
                        ' progressed-from hire and a blank description both hide the field here.
                        If ProgressedFrom_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Discount"
    ''' <summary>
    ''' The amount follows the Bursary1Amt pattern. It is paired with the DiscountDsc text above,
    ''' but each field's visibility is decided independently.
    ''' </summary>
    <VSEditor("tblHire", "Discount")>
    Public ReadOnly Property ProgressedFrom_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.Discount
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_Discount), _str) Then
                _str = $"{ProgressedFrom_Discount:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Discount), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ProgressedFrom_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SiblingDiscountType"
    <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SiblingDiscountType Value)"
            Else
                Return Me.ProgressedFrom_HireLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SiblingDiscountType), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" compare equal here as well, so a missing or blank type
                        ' hides the field in read-only mode.
                        If ProgressedFrom_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SiblingDiscountValue"
    <VSEditor("tblHire", "SiblingDiscountValue")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.SiblingDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_SiblingDiscountValue), _str) Then
                ' This has no format specifier, unlike the currency fields. The Single shows in
                ' general format with no currency symbol. For example, 10 gives "10" and 2.5 gives
                ' "2.5", or "2,5" under a culture with a comma decimal separator.
                _str = $"{ProgressedFrom_SiblingDiscountValue}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SiblingDiscountValue), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_SiblingDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' This is an exact comparison of a Single against 0, so any nonzero
                        ' fraction, however small, keeps the field visible.
                        If ProgressedFrom_SiblingDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SiblingDiscount"
    <VSEditor("tblHire", "SiblingDiscount")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.SiblingDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_SiblingDiscount), _str) Then
                ' Although SiblingDiscountValue just above is shown as a plain number, this amount
                ' is currency-formatted.
                _str = $"{ProgressedFrom_SiblingDiscount:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SiblingDiscount), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ProgressedFrom_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "GoodsValue"
    ''' <summary>
    ''' This follows the Bursary1Amt pattern: a zero value hides the field only in read-only mode.
    ''' </summary>
    <VSEditor("tblHire", "GoodsValue")>
    Public ReadOnly Property ProgressedFrom_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.GoodsValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_GoodsValue), _str) Then
                _str = $"{ProgressedFrom_GoodsValue:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GoodsValue_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_GoodsValue), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ProgressedFrom_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "VATValue"
    ''' <summary>
    ''' This follows the Bursary1Amt pattern. The fallback label "VATValue" has no space, unlike the
    ''' other fallback labels.
    ''' </summary>
    <VSEditor("tblHire", "VATValue")>
    Public ReadOnly Property ProgressedFrom_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ProgressedFrom_HireLK?.VATValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_VATValue), _str) Then
                _str = $"{ProgressedFrom_VATValue:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_VATValue), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ProgressedFrom_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Narrative"
    <VSEditor("tblHire", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Return Me.ProgressedFrom_HireLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Narrative_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Narrative), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing hire and a blank narrative are treated alike: both hide the
                        ' field in read-only mode.
                        If ProgressedFrom_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Status"
    ''' <summary>
    ''' MaxLength 1 means the status is a single-character code, mapped to display text in the
    ''' Formatted property below.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "A" maps to "Active" in the status list below, so the design view shows that
                ' text.
                Return "A"
            Else
                Return Me.ProgressedFrom_HireLK?.Status
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Status_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_Status), _str) Then
                ' This branch is reached only when no user override exists. Each case returns
                ' directly, so _str is returned only when an override filled it.
                Select Case Me.ProgressedFrom_Status
                    ' Select Case compares strings with =, so an empty status matches here as well
                    ' as Nothing. Both give "".
                    Case Nothing
                        Return ""
                    ' These display texts are fixed in the code. Unlike the labels, they are not
                    ' looked up through XperiosLanguage.
                    Case "A"
                        Return "Active"
                    Case "C"
                        Return "Cancelled Application"
                    Case "D"
                        Return "Offer Declined"
                    Case "E"
                        Return "Evaluating"
                    Case "M"
                        Return "Modification Requested"
                    Case "O"
                        Return "Offered"
                    Case "R"
                        Return "RequestedCancellation"
                    Case "V"
                        Return "Validation Required"
                    Case "W"
                        Return "Waiting List"
                    ' Any code outside this list formats as "", the same as having no status.
                    Case Else
                        Return ""
                End Select
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Status_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Status), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Only the raw code is tested here. An unknown code still counts as
                        ' content and keeps the field visible, even though its formatted text is
                        ' "".
                        If ProgressedFrom_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#Region "Active`"
    ''' <summary>
    ''' The key is a literal string rather than NameOf, because no property with this name exists.
    ''' The text must match the user setting key exactly. CheckContent has no value to test, so it
    ''' always shows.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Cancelled`"
    ''' <summary>
    ''' The key is a literal string, like the Active entry above; changing the text detaches any
    ''' setting stored under it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "OfferDeclined`"
    ''' <summary>
    ''' The key is a literal string here too. Only Active, Cancelled and OfferDeclined have a
    ''' per-status visibility property.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region


#End Region

End Class
