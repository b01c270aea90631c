' Each field of the linked hire record reached through ProgressedFrom_HireLK gets a set of
' read-only properties: a raw value, for most fields a formatted string, a label and a visibility
' flag. In design mode the raw value is a fixed placeholder, and otherwise it comes from
' ProgressedFrom_HireLK, falling back to zero for numeric fields. The formatted, label and visible
' properties all read the raw property, so they follow the same null and design-mode rules.
' Formatting and labels first offer the user hook a chance to supply text, then fall back to a
' default. Visibility first asks UserCodeCheckVisibility, then may depend on ViewMode and on the
' raw value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region "Note: PID Do not include PID on progress models"
#Region "Bursary1Amt"


#End Region

#Region "Bursary2Amt"

#End Region

#Region "Subsidy"

#End Region

#Region "SubsidyAmt"
    ''' <summary>
    ''' SubsidyAmt is kept separately from the Subsidy reference above. Each is shown or hidden on
    ''' its own value.
    ''' </summary>
    <VSEditor("tblHire", "SubsidyAmt")>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt As Decimal
        Get
            ' The design-mode value of 1 is nonzero, so under CheckContent in read-only mode the
            ' designer preview keeps this field visible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' When ProgressedFrom_HireLK is Nothing, the null-conditional gives Nothing and If
                ' substitutes 0D. A missing record therefore reads as zero, shows as a zero
                ' currency amount and, in read-only CheckContent mode, is hidden.
                Return If(Me.ProgressedFrom_HireLK?.SubsidyAmt, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
        Get
            Dim _str As String = ""
            ' The user hook is tried first, and the default runs only when it returns False. After
            ' a True return, whatever _str holds is used unchanged, including an empty string.
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_SubsidyAmt), _str) Then
                ' The "c" format follows the current culture. For example, 1234.5 gives
                ' "$1,234.50" under en-US and "£1,234.50" under en-GB, and zero gives "$0.00"
                ' rather than a blank.
                _str = $"{ProgressedFrom_SubsidyAmt:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As String
        Get
            Dim _lbl As String = ""
            ' A label from UserGetLabelDsc takes priority. The language lookup runs only when the
            ' hook returns False.
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SubsidyAmt), _lbl) Then
                ' The first argument is the lookup key and the second is the English text passed
                ' as the fallback.
                _lbl = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible As Boolean
        Get
            ' The rule is three-way: HideOnServer and ShowOnServer decide outright. CheckContent
            ' always shows the field while editing and, in read-only mode, hides it only when the
            ' amount is exactly zero.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_SubsidyAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    ' Any ViewMode other than ReadOnly shows the field whatever its value, so a
                    ' zero amount stays editable.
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
            ' This is reached only when UserCodeCheckVisibility returns a value outside the three
            ' handled cases, and such a value hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "DiscountDsc"
#End Region

#Region "Discount"

#End Region

#Region "SiblingDiscountType"
    <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType As String
        Get
            ' The placeholder text is non-blank, so under CheckContent in read-only mode the
            ' designer shows this field.
            If Bootstrapper.IsDesignMode Then
                Return "(SiblingDiscountType Value)"
            Else
                ' Unlike the numeric fields there is no fallback here. A missing
                ' ProgressedFrom_HireLK yields Nothing, which the visibility check treats like "".
                Return Me.ProgressedFrom_HireLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SiblingDiscountType), _lbl) Then
                ' The fallback label follows the same language lookup with an English default as
                ' the other fields.
                _lbl = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible As Boolean
        Get
            ' Only this string field tests for blank content, where the numeric fields test for
            ' zero. The HideOnServer and ShowOnServer outcomes are the same as for the other
            ' fields.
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
            ' The Single placeholder of 1 converts implicitly and, being nonzero, keeps the field
            ' visible in designer read-only previews.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The fallback is 0.0F to match the Single type, so a missing record reads as 0
                ' and formats as "0".
                Return If(Me.ProgressedFrom_HireLK?.SiblingDiscountValue, 0.0F)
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
            ' The label override has the same priority order as the other fields, and a True
            ' return with an empty _lbl gives an empty label.
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_SiblingDiscountValue), _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible As Boolean
        Get
            ' This uses the same three-way rule, but the zero test is on a Single.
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
                ' A missing record gives 0D, which currency-formats as a zero amount and hides the
                ' field in read-only CheckContent mode.
                Return If(Me.ProgressedFrom_HireLK?.SiblingDiscount, 0D)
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
            ' This uses the same visibility rule as SubsidyAmt, keyed by the SiblingDiscount
            ' property name.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Decimal equality ignores scale, so a stored 0.00 also counts as zero and
                        ' hides the field. A negative amount such as -5 is nonzero and stays
                        ' visible.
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
                ' A missing ProgressedFrom_HireLK gives 0D here too, so an absent record and a
                ' zero goods value look the same to the formatted and visible properties.
                Return If(Me.ProgressedFrom_HireLK?.GoodsValue, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_GoodsValue), _str) Then
                ' Under en-US, for example, 99.999 rounds to the currency's two decimals and shows
                ' as "$100.00", though the Decimal itself keeps its full precision for the zero
                ' test.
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
            ' The lookup key is built with NameOf, so renaming the property also changes the key
            ' that UserCodeCheckVisibility receives.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Only an exact zero hides the field. A small remainder such as 0.001
                        ' keeps it visible in read-only mode even though it formats as a zero
                        ' amount.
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
                ' The same null fallback to 0D applies, so VATValue reads zero whenever the linked
                ' record is absent.
                Return If(Me.ProgressedFrom_HireLK?.VATValue, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Formatted As String
        Get
            Dim _str As String = ""
            If Not UserGetFormattedValue(NameOf(ProgressedFrom_VATValue), _str) Then
                ' The default is the same culture-dependent currency format as the other amounts,
                ' for example "$17.50" for 17.5 under en-US.
                _str = $"{ProgressedFrom_VATValue:c}"
            End If
            Return _str
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATValue_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_VATValue), _lbl) Then
                ' This lookup key must match a language entry, because otherwise the English
                ' fallback text is what users see.
                _lbl = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return _lbl
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            ' The same rule applies here: an unrecognised result from UserCodeCheckVisibility
            ' falls through to the final Return False.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HideOnServer
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnServer
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckContent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A zero VAT amount, including the 0D fallback for a missing record, hides
                        ' the field only in read-only mode.
                        If ProgressedFrom_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This is the catch-all for results outside the three handled cases, which keep the
            ' field hidden.
            Return False
        End Get
    End Property
#End Region

#Region "Narrative"
#End Region

#Region "Status"

#Region "Active`"

#End Region

#Region "Cancelled`"

#End Region

#Region "OfferDeclined`"

#End Region

#End Region


#End Region

End Class
