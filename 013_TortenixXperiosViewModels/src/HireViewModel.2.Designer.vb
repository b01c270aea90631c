Imports Tortenix.Xperios.Client.Core
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

#Region "tblDLInvoiceLine: MultiDiscount: Decimal(19, 4)"

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim formatrules_label As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", formatrules_label) = FALSE Then
                formatrules_label = String.Format("{0:c}", Term6InvoiceLineID_MultiDiscount)
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If Term6InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: Discount: Decimal(19, 4)"

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.Discount
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
        Get
            Dim formatrules_label As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_Discount", formatrules_label) = FALSE Then
                formatrules_label = String.Format("{0:c}", Term6InvoiceLineID_Discount)
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Discount", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If Term6InvoiceLineID_Discount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: DeliveryCharge: Decimal(19, 4)"

    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.DeliveryCharge
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim formatrules_label As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_DeliveryCharge", formatrules_label) = FALSE Then
                formatrules_label = String.Format("{0:c}", Term6InvoiceLineID_DeliveryCharge)
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DeliveryCharge", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If Term6InvoiceLineID_DeliveryCharge = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: GoodsValue: Decimal(19, 4)"

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim formatrules_label As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", formatrules_label) = FALSE Then
                formatrules_label = String.Format("{0:c}", Term6InvoiceLineID_GoodsValue)
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If Term6InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: VATValue: Decimal(19, 4)"

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term6InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.VATValue
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_VATValue_Formatted As String
        Get
            Dim formatrules_label As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_VATValue", formatrules_label) = FALSE Then
                formatrules_label = String.Format("{0:c}", Term6InvoiceLineID_VATValue)
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_VATValue_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_VATValue", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If Term6InvoiceLineID_VATValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: Narrative: String(1000,0)"

    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term6InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.Narrative
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Narrative_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Narrative", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If Term6InvoiceLineID_Narrative = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: LedgerCode: Guid"

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: ServiceType: Guid"

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ServiceType", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: SourceType: VSByte"

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term6InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return 0
            Return ptrLK.SourceType
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_Formatted As String
        Get
            Dim formatrules_label As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_SourceType", formatrules_label) = FALSE Then
                Select Case Term6InvoiceLineID_SourceType
                    Case 0
                        formatrules_label = "Manual"
                    Case 1
                        formatrules_label = "Tuition Charge"
                    Case 11
                        formatrules_label = "Audition"
                    Case 12
                        formatrules_label = "Event Charge"
                    Case 13
                        formatrules_label = "Study Charge"
                    Case 15
                        formatrules_label = "Exam Session Charge"
                    Case 16
                        formatrules_label = "Group Membership Extra"
                    Case 17
                        formatrules_label = "Event Extra"
                    Case 18
                        formatrules_label = "Exam Session Accompanist"
                    Case 19
                        formatrules_label = "Delivery Charge"
                    Case 2
                        formatrules_label = "Group Membership"
                    Case 20
                        formatrules_label = "Exam Certificate Cost"
                    Case 21
                        formatrules_label = "Resource Purchase"
                    Case 3
                        formatrules_label = "Hire Charge"
                    Case 4
                        formatrules_label = "School Contract"
                    Case 5
                        formatrules_label = "Tuition Subsidy"
                    Case 6
                        formatrules_label = "Hire Subsidy"
                    Case Else
                        formatrules_label = ""
                End Select
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceType", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: SourceID: Guid"

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term6InvoiceLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.SourceID
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceID_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceID", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If (Term6InvoiceLineID_SourceID Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: ActivityRate: Guid"

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.ActivityRate
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return formatrules_label
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VSPageModeEnum.Display Then
                        If (Term6InvoiceLineID_ActivityRate Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblDLInvoiceLine: PupilID: Guid"

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term6InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim ptrLK As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If (ptrLK Is Nothing) Then Return Nothing
            Return ptrLK.PupilID
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_PupilID_Label As String
        Get
            Dim formatrules_label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_PupilID", formatrules_label) = FALSE Then
                formatrules_label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return formatrules_label
        End Get
    End Property

#End Region

#End Region

End Class
