Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim OutVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_UnitCharge", OutVal) Then
                OutVal = String.Format("{0:c}", Term1InvoiceLineID_UnitCharge)
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_UnitCharge", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[New] Then
                        If Term1InvoiceLineID_UnitCharge = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim OutVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", OutVal) Then
                OutVal = String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[New] Then
                        If Term1InvoiceLineID_GoodsValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Term1InvoiceLineID_DLInvoiceLineLK?.VATValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim OutVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_VATValue", OutVal) Then
                OutVal = String.Format("{0:c}", Term1InvoiceLineID_VATValue)
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATValue", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[New] Then
                        If Term1InvoiceLineID_VATValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Narrative", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[New] Then
                        If Term1InvoiceLineID_Narrative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Me.Term1InvoiceLineID_DLInvoiceLineLK?.LedgerCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Me.Term1InvoiceLineID_DLInvoiceLineLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_ServiceType", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Return If(Me.Term1InvoiceLineID_DLInvoiceLineLK?.SourceType, CByte(0))
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim OutVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SourceType", OutVal) Then
                Select Case Term1InvoiceLineID_SourceType
                    Case 0 : OutVal = "Manual"
                    Case 1 : OutVal = "Tuition Charge"
                    Case 11 : OutVal = "Audition"
                    Case 12 : OutVal = "Event Charge"
                    Case 13 : OutVal = "Study Charge"
                    Case 15 : OutVal = "Exam Session Charge"
                    Case 16 : OutVal = "Group Membership Extra"
                    Case 17 : OutVal = "Event Extra"
                    Case 18 : OutVal = "Exam Session Accompanist"
                    Case 19 : OutVal = "Delivery Charge"
                    Case 2 : OutVal = "Group Membership"
                    Case 20 : OutVal = "Exam Certificate Cost"
                    Case 21 : OutVal = "Resource Purchase"
                    Case 3 : OutVal = "Hire Charge"
                    Case 4 : OutVal = "School Contract"
                    Case 5 : OutVal = "Tuition Subsidy"
                    Case 6 : OutVal = "Hire Subsidy"
                    Case Else : OutVal = ""
                End Select
            End If
            Return OutVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SourceType", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SourceID", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[New] Then
                        If Term1InvoiceLineID_SourceID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property




    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.Term1InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim OutVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_PaidValue", OutVal) Then
                OutVal = String.Format("{0:c}", Term1InvoiceLineID_PaidValue)
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Label As String
        Get
            Dim OutVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_PaidValue", OutVal) Then
                OutVal = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return OutVal
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[New] Then
                        If Term1InvoiceLineID_PaidValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


End Class
