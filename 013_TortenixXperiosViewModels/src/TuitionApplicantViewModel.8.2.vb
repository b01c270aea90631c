' Exposes the goods and VAT amounts of the linked hire record (HireID_HireLK) as read-only values,
' each with a currency string, a caption and a visibility flag. Each companion property first asks
' a user-code hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and uses
' built-in behaviour only when the hook declines.
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "Shadowed Sibling Properties"

#Region "HireID_Bursary1"



#End Region

#Region "HireID_Bursary2"




#End Region

#Region "HireID_Bursary1Amt"





#End Region

#Region "HireID_Bursary2Amt"





#End Region

#Region "HireID_Subsidy"




#End Region

#Region "HireID_SubsidyAmt"





#End Region

#Region "HireID_DiscountDsc"




#End Region

#Region "HireID_Discount"





#End Region

#Region "HireID_SiblingDiscountType"




#End Region

#Region "HireID_SiblingDiscountValue"





#End Region

#Region "HireID_SiblingDiscount"





#End Region

#Region "HireID_GoodsValue"

    ''' <summary>
    ''' Reads GoodsValue from the hire lookup through a null-conditional access. In design mode it
    ''' returns a fixed 1, which is non-zero, so the ViewMode zero check in
    ''' HireID_GoodsValue_Visible does not hide it.
    ''' </summary>
    <VSEditor("tblHire", "GoodsValue")> Public ReadOnly Property HireID_GoodsValue As Decimal
        Get
            If IsDesignMode Then
                Return 1D
            End If
            Return HireID_HireLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Formatted As String
        Get
            Dim str = ""
            ' When the hook returns True, it has already put the text in str. Otherwise the value
            ' uses the current culture's currency format, so 1234.5 becomes 1,234.50 with the
            ' local currency symbol.
            If Not UserGetFormattedValue("HireID_GoodsValue", str) Then str = $"{HireID_GoodsValue:c}"
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Label As String
        Get
            Dim str = ""
            ' Without a user label, the caption comes from the language table under the key
            ' "GoodsValue", with "Goods Value" as the default text.
            If Not UserGetLabelDsc("HireID_GoodsValue", str) Then str = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return str
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code applies in every view mode. Only
            ' Notspecified reaches the built-in rule.
            Select Case UserCodeCheckVisibility("HireID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode a zero amount is hidden, so a hire with GoodsValue 0 shows no
                    ' goods field. Other modes show it even at zero.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If HireID_GoodsValue = Decimal.Zero Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when user code returns a value outside the three handled cases, and the
            ' field is then hidden.
            Return False
        End Get
    End Property

#End Region

#Region "HireID_VATValue"

    ''' <summary>
    ''' Follows the HireID_GoodsValue pattern but reads VATValue from the same hire lookup. It also
    ''' returns 1 in design mode.
    ''' </summary>
    <VSEditor("tblHire", "VATValue")> Public ReadOnly Property HireID_VATValue As Decimal
        Get
            If IsDesignMode Then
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
            ' Here the default text is the key "VATValue" itself, with no space.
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
                    ' Zero VAT hides the field only in ViewMode, so a hire with no VAT shows no
                    ' VAT field when viewed.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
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




#End Region

#Region "HireID_Status"





#End Region

#Region "HireID_Status_Active"


#End Region

#Region "HireID_Status_Cancelled"


#End Region

#Region "HireID_Status_OfferDeclined"


#End Region

#Region "HireID_Status_Evaluating"


#End Region

#Region "HireID_Status_Considering"


#End Region

#Region "HireID_Status_ModificationRequested"


#End Region

#Region "HireID_Status_Offered"


#End Region

#End Region

End Class
