' Lines of another version moved out of TuitionApplicantViewModel.8.2.vb (out of the build, see the vbproj)
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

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

End Class
