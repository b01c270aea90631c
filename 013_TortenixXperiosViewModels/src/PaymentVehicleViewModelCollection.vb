Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' A list of PaymentVehicleViewModel items. It loads them by key, academic year, payment schedule
''' or payment entity, saves them as one batch, and runs each item's follow-up hooks after the save.
''' When IsDependancyViewModel is True, the academic year lookups come from ParentViewModel rather
''' than from this collection.
''' </summary>
Public Class PaymentVehicleViewModelCollection
    Inherits ListBaseViewModelCollection(Of PaymentVehicleViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True. A collection created without that argument therefore
    ''' reads its lookups from ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        Call SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False
        ' Initialisation runs after the root, the parent and the dependency flag have all been
        ' set.
        Call InitialiseViewModel()
    End Sub
    '/// <summary>
    '/// The Role security name for the property 'AcademicYear'
    '/// </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            ' ColLabel starts empty and is returned only when UserGetLabelDsc has reported
            ' success.
            Dim ColLabel As String = ""

            ' When UserGetLabelDsc returns True, ColLabel holds the label for the user's role.
            ' Otherwise the language string for the same key is used, with the English text passed
            ' as the second argument. Every _ColLabel property below follows this pattern, and
            ' each key matches its property name without the _ColLabel suffix.
            If Not UserGetLabelDsc("AcademicYear", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'AuthorisationCode'
    '/// </summary>
    Public ReadOnly Property AuthorisationCode_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("AuthorisationCode", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Bursary1Amt'
    '/// </summary>
    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Bursary1Amt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Bursary2Amt'
    '/// </summary>
    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Bursary2Amt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'CalcDesc'
    '/// </summary>
    Public ReadOnly Property CalcDesc_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("CalcDesc", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("CalcDesc", "Calc Desc")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'CardFirstName'
    '/// </summary>
    Public ReadOnly Property CardFirstName_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("CardFirstName", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("CardFirstName", "Card First Name")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'CardLastName'
    '/// </summary>
    Public ReadOnly Property CardLastName_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("CardLastName", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("CardLastName", "Card Last Name")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'CardType'
    '/// </summary>
    Public ReadOnly Property CardType_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("CardType", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'DeliveryAmt'
    '/// </summary>
    Public ReadOnly Property DeliveryAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("DeliveryAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'DepositAmt'
    '/// </summary>
    Public ReadOnly Property DepositAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("DepositAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'DiscountCodeAmt'
    '/// </summary>
    Public ReadOnly Property DiscountCodeAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("DiscountCodeAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'EventPaymentType'
    '/// </summary>
    Public ReadOnly Property EventPaymentType_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("EventPaymentType", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("EventPaymentType", "Event Payment Type")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Expires'
    '/// </summary>
    Public ReadOnly Property Expires_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Expires", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Fee'
    '/// </summary>
    Public ReadOnly Property Fee_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Fee", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'GoodsValue'
    '/// </summary>
    Public ReadOnly Property GoodsValue_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("GoodsValue", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Last4Digits'
    '/// </summary>
    Public ReadOnly Property Last4Digits_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Last4Digits", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedBursary1Amt'
    '/// </summary>
    Public ReadOnly Property LinkedBursary1Amt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedBursary1Amt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedBursary1Amt", "Linked Bursary 1 Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedBursary2Amt'
    '/// </summary>
    Public ReadOnly Property LinkedBursary2Amt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedBursary2Amt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedBursary2Amt", "Linked Bursary 2 Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedDeliveryAmount'
    '/// </summary>
    Public ReadOnly Property LinkedDeliveryAmount_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedDeliveryAmount", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedDeliveryAmount", "Linked Delivery Amount")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedDepositAmt'
    '/// </summary>
    Public ReadOnly Property LinkedDepositAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedDepositAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedDepositAmt", "Linked Deposit Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedDiscountCodeAmt'
    '/// </summary>
    Public ReadOnly Property LinkedDiscountCodeAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedDiscountCodeAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedDiscountCodeAmt", "Linked Discount Code Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedFee'
    '/// </summary>
    Public ReadOnly Property LinkedFee_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedFee", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedFee", "Linked Fee")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedGoodsValue'
    '/// </summary>
    Public ReadOnly Property LinkedGoodsValue_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedGoodsValue", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedGoodsValue", "Linked Goods Value")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedHireCalcDesc'
    '/// </summary>
    Public ReadOnly Property LinkedHireCalcDesc_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedHireCalcDesc", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedHireCalcDesc", "Linked Hire Calc Desc")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedMultiDiscount'
    '/// </summary>
    Public ReadOnly Property LinkedMultiDiscount_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedMultiDiscount", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedMultiDiscount", "Linked Multi Discount")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedRemissionAmt'
    '/// </summary>
    Public ReadOnly Property LinkedRemissionAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedRemissionAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedRemissionAmt", "Linked Remission Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedSiblingDiscount'
    '/// </summary>
    Public ReadOnly Property LinkedSiblingDiscount_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedSiblingDiscount", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedSiblingDiscount", "Linked Sibling Discount")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedSubsidyAmt'
    '/// </summary>
    Public ReadOnly Property LinkedSubsidyAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedSubsidyAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedSubsidyAmt", "Linked Subsidy Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'LinkedVATValue'
    '/// </summary>
    Public ReadOnly Property LinkedVATValue_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("LinkedVATValue", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("LinkedVATValue", "Linked VATValue")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'MultiDiscount'
    '/// </summary>
    Public ReadOnly Property MultiDiscount_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("MultiDiscount", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'NotificationSent'
    '/// </summary>
    Public ReadOnly Property NotificationSent_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("NotificationSent", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaidAmount'
    '/// </summary>
    Public ReadOnly Property PaidAmount_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaidAmount", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaidAmount", "Paid Amount")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment10'
    '/// </summary>
    Public ReadOnly Property Payment10_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment10", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment10", "Payment 1 0")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment11'
    '/// </summary>
    Public ReadOnly Property Payment11_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment11", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment11", "Payment 1 1")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment12'
    '/// </summary>
    Public ReadOnly Property Payment12_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment12", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment12", "Payment 1 2")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment2'
    '/// </summary>
    Public ReadOnly Property Payment2_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment2", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment2", "Payment 2")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment3'
    '/// </summary>
    Public ReadOnly Property Payment3_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment3", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment3", "Payment 3")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment4'
    '/// </summary>
    Public ReadOnly Property Payment4_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment4", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment4", "Payment 4")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment5'
    '/// </summary>
    Public ReadOnly Property Payment5_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment5", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment5", "Payment 5")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment6'
    '/// </summary>
    Public ReadOnly Property Payment6_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment6", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment6", "Payment 6")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment7'
    '/// </summary>
    Public ReadOnly Property Payment7_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment7", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment7", "Payment 7")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment8'
    '/// </summary>
    Public ReadOnly Property Payment8_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment8", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment8", "Payment 8")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Payment9'
    '/// </summary>
    Public ReadOnly Property Payment9_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Payment9", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Payment9", "Payment 9")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate10'
    '/// </summary>
    Public ReadOnly Property PaymentDate10_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate10", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate10", "Payment Date 1 0")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate11'
    '/// </summary>
    Public ReadOnly Property PaymentDate11_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate11", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate11", "Payment Date 1 1")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate12'
    '/// </summary>
    Public ReadOnly Property PaymentDate12_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate12", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate12", "Payment Date 1 2")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate2'
    '/// </summary>
    Public ReadOnly Property PaymentDate2_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate2", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate2", "Payment Date 2")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate3'
    '/// </summary>
    Public ReadOnly Property PaymentDate3_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate3", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate3", "Payment Date 3")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate4'
    '/// </summary>
    Public ReadOnly Property PaymentDate4_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate4", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate4", "Payment Date 4")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate5'
    '/// </summary>
    Public ReadOnly Property PaymentDate5_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate5", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate5", "Payment Date 5")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate6'
    '/// </summary>
    Public ReadOnly Property PaymentDate6_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate6", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate6", "Payment Date 6")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate7'
    '/// </summary>
    Public ReadOnly Property PaymentDate7_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate7", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate7", "Payment Date 7")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate8'
    '/// </summary>
    Public ReadOnly Property PaymentDate8_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate8", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate8", "Payment Date 8")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDate9'
    '/// </summary>
    Public ReadOnly Property PaymentDate9_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDate9", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDate9", "Payment Date 9")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDateTime'
    '/// </summary>
    Public ReadOnly Property PaymentDateTime_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDateTime", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDateTime", "Payment Date Time")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentDueBy'
    '/// </summary>
    Public ReadOnly Property PaymentDueBy_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentDueBy", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentEntityID'
    '/// </summary>
    Public ReadOnly Property PaymentEntityID_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentEntityID", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentEntityID", "Payment Entity ID")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentOptionNo'
    '/// </summary>
    Public ReadOnly Property PaymentOptionNo_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentOptionNo", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentOptionNo", "Payment Option No")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentProvider'
    '/// </summary>
    Public ReadOnly Property PaymentProvider_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentProvider", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentSchedule'
    '/// </summary>
    Public ReadOnly Property PaymentSchedule_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentSchedule", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine1'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine1_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine1", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine1", "Payment Schedule Line 1")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine10'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine10_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine10", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine10", "Payment Schedule Line 1 0")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine11'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine11_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine11", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine11", "Payment Schedule Line 1 1")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine12'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine12_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine12", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine12", "Payment Schedule Line 1 2")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine2'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine2_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine2", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine2", "Payment Schedule Line 2")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine3'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine3_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine3", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine3", "Payment Schedule Line 3")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine4'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine4_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine4", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine4", "Payment Schedule Line 4")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine5'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine5_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine5", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine5", "Payment Schedule Line 5")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine6'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine6_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine6", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine6", "Payment Schedule Line 6")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine7'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine7_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine7", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine7", "Payment Schedule Line 7")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine8'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine8_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine8", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine8", "Payment Schedule Line 8")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentScheduleLine9'
    '/// </summary>
    Public ReadOnly Property PaymentScheduleLine9_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentScheduleLine9", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentScheduleLine9", "Payment Schedule Line 9")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentTransaction'
    '/// </summary>
    Public ReadOnly Property PaymentTransaction_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentTransaction", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentTransaction", "Payment Transaction")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentTransactionRef'
    '/// </summary>
    Public ReadOnly Property PaymentTransactionRef_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentTransactionRef", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentTransactionRef", "Payment Transaction Ref")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentVehicle'
    '/// </summary>
    Public ReadOnly Property PaymentVehicle_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentVehicle", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentVehicle", "Payment Vehicle")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'PaymentVehicleType'
    '/// </summary>
    Public ReadOnly Property PaymentVehicleType_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("PaymentVehicleType", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("PaymentVehicleType", "Payment Vehicle Type")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'ProcessedDate'
    '/// </summary>
    Public ReadOnly Property ProcessedDate_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("ProcessedDate", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("ProcessedDate", "Processed Date")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Provider'
    '/// </summary>
    Public ReadOnly Property Provider_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Provider", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Provider", "Provider")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'RemissionAmt'
    '/// </summary>
    Public ReadOnly Property RemissionAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("RemissionAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'SecurityKey'
    '/// </summary>
    Public ReadOnly Property SecurityKey_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("SecurityKey", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'SiblingDiscount'
    '/// </summary>
    Public ReadOnly Property SiblingDiscount_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("SiblingDiscount", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'Status'
    '/// </summary>
    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("Status", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'SubsidyAmt'
    '/// </summary>
    Public ReadOnly Property SubsidyAmt_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("SubsidyAmt", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// The Role security name for the property 'VATValue'
    '/// </summary>
    Public ReadOnly Property VATValue_ColLabel As String
        Get
            Dim ColLabel As String = ""

            If Not UserGetLabelDsc("VATValue", ColLabel) Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return ColLabel
        End Get
    End Property
    '/// <summary>
    '/// This procedure is used to determine the total update stages
    '/// </summary>
    Public Sub IncrementUpdateStages()
        ' A collection with no root has no stage count to add to, so nothing is counted.
        If RootViewModel Is Nothing Then Exit Sub
        ' This counts items that are added, modified or deleted, regardless of any
        ' ObjectStateAction later passed to UpdateListAsync. Items without a model are ignored.
        If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Exit Sub
        ' One stage is added per collection, however many items changed. For example, five
        ' modified items still add exactly 1.
        RootViewModel.UpdateStages += 1
    End Sub
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' A dependency collection reads the lookup from its parent by the property name
            ' "AcademicYearLK". The setter still writes the local field, but this getter ignores
            ' that field for as long as IsDependancyViewModel is True.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            End If

            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' Dependency collections take the filtered list from the parent under the name
            ' "AvailableAcademicYearLK". Standalone collections filter their own AcademicYearLK
            ' under the "AcademicYear" key.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            End If

            Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
        End Get
    End Property
    '/// <summary>
    '/// This function will get and populate the Tortenix.Xperios.ViewModels based on the item key
    '/// </summary>
    '/// <param name="ID"></param>
    '/// <returns></returns>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of PaymentVehicleModel)

        ' The proxy is given UseMaster, so the item is read from the same source that the
        ' collection's saves are written to.
        ServerReply = Await New PaymentVehicleProxy(UseMaster, False).GetPaymentVehicleModelAsync(ID)

        ' The existing items are cleared only when the reply succeeded and carries a model. A
        ' failed or empty reply leaves the current list as it was.
        If ServerReply.Success = True AndAlso
           ServerReply.Model IsNot Nothing Then

            VmList.Clear()

            Await New PaymentVehicleViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync
            ' Only a standalone collection loads its own lookups. A dependency collection reads
            ' them from its parent.
            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            ' Both notifications are raised once, after the item has finished loading, not for
            ' each change to the list.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function
    '/// <summary>
    '/// This procedure is used to get all the PaymentVehicleViewModel List
    '/// </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of PaymentVehicleModel)

        ' The Using block disposes the proxy once the page has been loaded into VmList.
        Using Proxy As New PaymentVehicleProxy(UseMaster, False)
            ServerReply = Await Proxy.GetPaymentVehicleModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' The list is cleared only when the first page is requested. For example, Offset 0
            ' with Take 50 clears the list and loads up to 50 items, while a following call with
            ' Offset 50 appends the next page. Unlike the other loaders, this one does not load
            ' lookups.
            Await LoadListAsync(ServerReply, Offset = 0)

        End Using
        Return ServerReply.ToServerReplyContext
    End Function
    '/// <summary>
    '/// This procedure will load PaymentVehicleViewModel List based on the Academic Year Key
    '/// </summary>
    Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Dim ModelReply As ServerModelListReplyContext(Of PaymentVehicleModel)
        ModelReply = Await New PaymentVehicleProxy(UseMaster, False).GetPaymentVehicleModelListByAcademicYearAsync(AcademicYear)
        ' ClearList defaults to False here, while LoadListAsync defaults to True. A call that
        ' passes no argument therefore appends to the items already present.
        Await LoadListAsync(ModelReply, ClearList)

        ' Lookups are loaded even when the server reply failed. Because of the LookupsLoaded
        ' guard, the lookup call goes to the server only once.
        If Not Me.IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ModelReply
    End Function
    '/// <summary>
    '/// This procedure will load PaymentVehicleViewModel List based on the Payment Schedule Key
    '/// </summary>
    Public Async Function GetItemsByPaymentScheduleAsync(ByVal PaymentSchedule As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Dim ModelReply As ServerModelListReplyContext(Of PaymentVehicleModel)
        ModelReply = Await New PaymentVehicleProxy(UseMaster, False).GetPaymentVehicleModelListByPaymentScheduleAsync(PaymentSchedule)
        ' ClearList defaults to False, so by default the results are appended to the current
        ' items.
        Await LoadListAsync(ModelReply, ClearList)

        ' Lookups are loaded whether or not the reply succeeded.
        If Not Me.IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ModelReply
    End Function
    '/// <summary>
    '/// This procedure will load PaymentVehicleViewModel List based on the Payment Entity ID Key
    '/// </summary>
    Public Async Function GetItemsByPaymentEntityIDAsync(ByVal PaymentEntityID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Dim ModelReply As ServerModelListReplyContext(Of PaymentVehicleModel)
        ModelReply = Await New PaymentVehicleProxy(UseMaster, False).GetPaymentVehicleModelListByPaymentEntityIDAsync(PaymentEntityID)
        ' ClearList defaults to False, so by default the results are appended to the current
        ' items.
        Await LoadListAsync(ModelReply, ClearList)

        ' Lookups are loaded whether or not the reply succeeded.
        If Not Me.IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ModelReply
    End Function
    '/// <summary>
    '/// This procedure is used to load the Tortenix.Xperios.ViewModels collection
    '/// </summary>
    '/// <param name="ServerReply"></param>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of PaymentVehicleModel), Optional ByVal ClearList As Boolean = True) As Task
        ' A failed reply changes nothing: the list is not cleared and no notifications are raised.
        If ServerReply.Success = True Then
            ' Clearing happens only after the reply is known to be successful, so a failed request
            ' never leaves the list empty.
            If ClearList = True Then VmList.Clear()
            ' Items are initialised one at a time, each load awaited before the next begins, so
            ' their order follows the server's model list.
            For Each Model In ServerReply.ModelList
                Await New PaymentVehicleViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function
    '/// <summary>
    '/// This function will load the dependant list.
    '/// </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of PaymentVehicleModel)) As Task
        Dim ItemVM As PaymentVehicleViewModel
        For Each Item In ItemList
            ' An existing item is matched by its PaymentVehicle key. If the key appears more than
            ' once in VmList, only the first match is updated.
            ItemVM = VmList.Where(Function(PaymentVehicleViewModel) PaymentVehicleViewModel.PaymentVehicle = Item.PaymentVehicle).FirstOrDefault
            If ItemVM Is Nothing Then
                ItemVM = New PaymentVehicleViewModel(Me, True, Item, Nothing, False)
            Else
                ' A matched item keeps the same view model instance and receives the new model.
                ' Anything already bound to that instance stays attached.
                ItemVM.ItemModel = Item
            End If

            Await ItemVM.InitialiseDataloadAsync
            ' Unlike LoadListAsync, each item here also loads its linked tables. Items in VmList
            ' that are absent from ItemList are left in place, and no list change notification is
            ' raised.
            Await ItemVM.GetLinkedTablesAsync
        Next
    End Function
    '/// <summary>
    '/// This function Is used to update the PaymentVehicleViewModel list.
    '/// </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Added Or ObjectStateActionEnum.Modified Or ObjectStateActionEnum.Deleted) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New PaymentVehicleProxy(UseMaster, False)
        ' ObjectStateAction is a combination of flags, Added, Modified and Deleted by default. A
        ' narrower value, such as Added alone, sends only items in that state.
        Dim ItemList = (From Item In VmList Where Item.ItemModelBase IsNot Nothing AndAlso Item.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select Item.ItemModel).ToList

        ' When no item needs saving, the server call, the after-update hooks and the progress step
        ' are all skipped. The process hooks below still run for every item.
        If ItemList.Count > 0 Then
            ServerReply = Await Proxy.UpdatePaymentVehicleModelListAsync(ItemList)

            ' Returning here leaves every item with its pending state, because AcceptAllChanges
            ' further down is never reached.
            If ServerReply.Success = False Then
                Return ServerReply
            End If

            ' Items here are chosen by WasAddedOrModifiedOrDeleted rather than by the
            ' ObjectStateAction filter used for the save. The first hook that fails ends the whole
            ' update, and the hooks of the remaining items do not run.
            For Each PaymentVehicleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await PaymentVehicleViewModel.AfterUpdateUserCodeAsync

                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            Next

            ' Progress moves by one per call in which items were sent, not by one per item. This
            ' pairs with IncrementUpdateStages, which adds at most one stage for the whole
            ' collection.
            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If


        ' This loop covers every item in VmList, unchanged ones included. It also runs when
        ' ItemList was empty and nothing was sent to the server.
        For Each PaymentVehicleViewModel In VmList

            ServerReply = Await PaymentVehicleViewModel.AfterUpdateProcessUserCodeAsync

            If ServerReply.Success = False Then
                ' Only the item whose process hook failed has Modified cleared before returning.
                ' Items earlier in the list have already run their hook, and items after it do not
                ' run theirs.
                PaymentVehicleViewModel.Modified = False
                Return ServerReply
            End If

        Next

        ' A copy of the matching items is taken with ToList because the loop removes deleted items
        ' from VmList, and changing a collection while it is being enumerated directly would
        ' throw. The filter uses the same ObjectStateAction as the save, so only the kinds of
        ' change that were sent have their changes accepted here.
        For Each PaymentVehicleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' Changes are accepted before the state is read, so an item is removed from VmList
            ' only if its ObjectState still reads Deleted after AcceptAllChanges. This step is
            ' reached only when the save, every after-update hook and every process hook have
            ' succeeded. After any failure, no item has its changes accepted and the same items
            ' are picked up again on the next call.
            PaymentVehicleViewModel.ItemModel.AcceptAllChanges()
            If PaymentVehicleViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(PaymentVehicleViewModel)
            End If
        Next

        ' The reply from the last step that ran is returned. When nothing was sent, this is the
        ' reply from the final process hook. When VmList is empty, it is the new
        ' ServerReplyContext created at the start.
        Return ServerReply
    End Function
    '/// <summary>
    '/// This function will laod all the lookup data that will be used by the Tortenix.Xperios.ViewModels.
    '/// </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded makes the load run once. It is set to True even when the server call
        ' failed, so a failed load is not retried through this method.
        If LookupsLoaded = False Then
            ' Dependency collections load nothing here because their lookups are read from the
            ' parent. They are still marked as loaded.
            If IsDependancyViewModel = False Then
                Dim ReplyModel As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                Dim List As New List(Of LKAcademicYearViewModel)
                If ReplyModel.Success Then
                    For Each Item In ReplyModel.ModelList
                        List.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Item})
                    Next
                    AcademicYearLK = List
                Else
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If
                ' These notifications are raised by name, so bindings to these names read their
                ' values again once the lookup list has been replaced.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")
            End If
            LookupsLoaded = True
        End If
        ' The result is always True, whether or not the server call succeeded. Callers assign it
        ' to LookupsLoaded.
        Return True
    End Function
End Class
