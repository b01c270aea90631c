' Exposes the delivery charge and unit charge of the invoice line reached through
' SubsidyTransLineID_DLInvoiceLineLK, each as a raw value, a currency string, a label and a
' visibility flag, plus visibility flags for two source type entries. Every visibility flag first
' asks UserCodeCheckVisibility for an override keyed by the property's own name, and the built-in
' rules apply only when that reports Notspecified. The formatted and label properties likewise let
' UserGetFormattedValue and UserGetLabelDsc supply the text first, then fall back to currency
' formatting or the language table. The raw values feed both the formatted text and the
' browsing-mode visibility checks.
#Region "Imports"

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class DLInvoiceLineViewModel

#Region "Prperties (SubsidyTransLine)"

#Region "MultiDiscountValue"
#End Region

#Region "MultiDiscount"

#End Region

#Region "Discount"

#End Region

#Region "DeliveryCharge"
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Visible() As Boolean
        Get
            ' The override is looked up by this key string. Hide or Show decides outright, and any
            ' enum value other than the three listed falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero delivery charge, including one from a missing line, is hidden
                        ' while browsing unless a user override shows it.
                        If SubsidyTransLineID_DeliveryCharge = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any view mode other than browsing, the field shows regardless of the
                        ' amount.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge As Decimal
        Get
            ' In design mode the getter returns 1 without touching the lookup, so a preview has a
            ' nonzero amount to display.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the Nothing test and the member read use
            ' the same object.
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line yields 0, so the delivery charge formats as a zero amount.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.DeliveryCharge
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            ' function_ret starts empty and is handed to the hook. Only when the hook returns
            ' False is it replaced by the currency text.
            If Not UserGetFormattedValue("SubsidyTransLineID_DeliveryCharge", function_ret) Then
                ' {0:c} uses the current culture's currency format, so 12.5 under en-GB becomes
                ' £12.50, and a missing line gives £0.00.
                function_ret = String.Format("{0:c}", SubsidyTransLineID_DeliveryCharge)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_DeliveryCharge", function_ret) Then
                ' Without a user label, the text comes from the language lookup under key
                ' DeliveryCharge, with "Delivery Charge" passed as the second argument.
                function_ret = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "UnitCharge"
    Public ReadOnly Property SubsidyTransLineID_UnitCharge_Visible() As Boolean
        Get
            ' This follows the same override-then-default pattern as the delivery charge flag,
            ' keyed by SubsidyTransLineID_UnitCharge.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.BrowsingMode Then
                        ' A zero unit charge is hidden while browsing. Other view modes always
                        ' show it.
                        If SubsidyTransLineID_UnitCharge = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property SubsidyTransLineID_UnitCharge As Decimal
        Get
            ' The design-mode value of 1 keeps the preview nonzero, as for the delivery charge.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim invoiceLine = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing line yields 0, so the unit charge formats as a zero amount.
            If invoiceLine Is Nothing Then Return Nothing
            Return invoiceLine.UnitCharge
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_UnitCharge_Formatted() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetFormattedValue("SubsidyTransLineID_UnitCharge", function_ret) Then
                ' For example, a unit charge of 3 under en-US formats as $3.00 unless the hook
                ' supplies its own text.
                function_ret = String.Format("{0:c}", SubsidyTransLineID_UnitCharge)
            End If
            Return function_ret
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_UnitCharge_Label() As String
        Get
            Dim function_ret As String
            function_ret = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_UnitCharge", function_ret) Then
                ' The fallback label comes from key UnitCharge, with "Unit Charge" as the second
                ' argument.
                function_ret = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return function_ret
        End Get
    End Property
#End Region

#Region "GoodsValue"

#End Region

#Region "VATValue"

#End Region

#Region "Narrative"

#End Region

#Region "LedgerCode"

#End Region

#Region "ServiceType"

#End Region

#Region "SourceType"


    Public ReadOnly Property SubsidyTransLineID_SourceType_ExamCertificateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the charge flags, no value or view mode is checked here, so without
                    ' an override the entry is always shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This uses the same rule as the exam certificate cost flag: only a Hide override or an
    ''' unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SourceType_ResourcePurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ResourcePurchase")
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

#Region "SourceID"

#End Region

#End Region

End Class
