Imports System
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PurchaseViewModel

        Public ReadOnly Property Term3InvoiceLineID_Bursary1_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Bursary1.HasValue
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "Bursary2")> Public ReadOnly Property Term3InvoiceLineID_Bursary2 As Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_Bursary2_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary2", value) Then
                    Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_Bursary2_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Bursary2.HasValue
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "Bursary1Amt")> Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_Bursary1Amt", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_Bursary1Amt)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary1Amt", value) Then
                    Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1Amt")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Bursary1Amt <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "Bursary2Amt")> Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_Bursary2Amt", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_Bursary2Amt)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary2Amt", value) Then
                    Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2Amt")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Bursary2Amt <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "Remission")> Public ReadOnly Property Term3InvoiceLineID_Remission As Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.Remission
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_Remission_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_Remission", value) Then
                    Return XperiosLanguage.GetLanguageString("Remission", "Remission")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_Remission_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Remission")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Remission.HasValue
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "RemissionAmt")> Public ReadOnly Property Term3InvoiceLineID_RemissionAmt As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_RemissionAmt", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_RemissionAmt)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_RemissionAmt", value) Then
                    Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_RemissionAmt")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_RemissionAmt <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "DiscountCodeID")> Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID As Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeID", value) Then
                    Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_DiscountCodeID.HasValue
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")> Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_DiscountCodeAmt", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_DiscountCodeAmt)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeAmt", value) Then
                    Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeAmt")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_DiscountCodeAmt <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)> Public ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(DiscountDsc Value)"
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_DiscountDsc", value) Then
                    Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_DiscountDsc <> ""
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "SiblingDiscount")> Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscount", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_SiblingDiscount)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscount", value) Then
                    Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscount")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_SiblingDiscount <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "MultiDiscount")> Public ReadOnly Property Term3InvoiceLineID_MultiDiscount As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_MultiDiscount", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_MultiDiscount)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_MultiDiscount", value) Then
                    Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscount")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_MultiDiscount <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "Discount")> Public ReadOnly Property Term3InvoiceLineID_Discount As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.Discount
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_Discount_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_Discount", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_Discount)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_Discount_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_Discount", value) Then
                    Return XperiosLanguage.GetLanguageString("Discount", "Discount")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_Discount_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Discount")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Discount <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "DeliveryCharge")> Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_DeliveryCharge", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_DeliveryCharge)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_DeliveryCharge", value) Then
                    Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DeliveryCharge")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_DeliveryCharge <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "GoodsValue")> Public ReadOnly Property Term3InvoiceLineID_GoodsValue As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.GoodsValue
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_GoodsValue", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_GoodsValue)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_GoodsValue", value) Then
                    Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_GoodsValue")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_GoodsValue <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "VATValue")> Public ReadOnly Property Term3InvoiceLineID_VATValue As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.VATValue
                End If
            End Get
        End Property


        Public ReadOnly Property Term3InvoiceLineID_VATValue_Formatted As String
            Get
                Dim value As String = ""
                If Not UserGetFormattedValue("Term3InvoiceLineID_VATValue", value) Then
                    Return String.Format("{0:c}", Term3InvoiceLineID_VATValue)
                Else
                    Return value
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_VATValue_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_VATValue", value) Then
                    Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_VATValue_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATValue")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_VATValue <> 0
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)> Public ReadOnly Property Term3InvoiceLineID_Narrative As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(Narrative Value)"
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.Narrative
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_Narrative_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_Narrative", value) Then
                    Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_Narrative_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Narrative")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return Term3InvoiceLineID_Narrative <> ""
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "LedgerCode")> Public ReadOnly Property Term3InvoiceLineID_LedgerCode As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.LedgerCode
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_LedgerCode", value) Then
                    Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
                Else
                    Return value
                End If
            End Get
        End Property
        Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term3InvoiceLineID_LedgerCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case ViewModeEnums.View
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else 'Should never occur
                        Return False
                End Select
            End Get
        End Property
        <VSEditor("tblDLInvoiceLine", "ServiceType")> Public ReadOnly Property Term3InvoiceLineID_ServiceType As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return Term3InvoiceLineID_DLInvoiceLineLK?.ServiceType
                End If
            End Get
        End Property

        Public ReadOnly Property Term3InvoiceLineID_ServiceType_Label As String
            Get
                Dim value As String = ""
                If Not UserGetLabelDsc("Term3InvoiceLineID_ServiceType", value) Then
                    Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                Else
                    Return value
                End If
            End Get
        End Property

End Class
