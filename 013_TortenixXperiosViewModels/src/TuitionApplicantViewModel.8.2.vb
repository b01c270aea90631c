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

    <VSEditor("tblHire", "SubsidyAmt")> Public ReadOnly Property HireID_SubsidyAmt As Decimal
        Get
            If IsDesignMode Then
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




#End Region

#Region "HireID_Discount"





#End Region

#Region "HireID_SiblingDiscountType"

    <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)> Public ReadOnly Property HireID_SiblingDiscountType As String
        Get
            If IsDesignMode Then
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
            If IsDesignMode Then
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
            If IsDesignMode Then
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
            If IsDesignMode Then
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
