#Region "Imports"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
#End Region
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Autocode : DLInvoiceLine"

#Region "Term1InvoiceLineID.SiblingDiscountType"
    ''' <summary>
    ''' Partial of GroupMemberViewModel that shows the first-term invoice line through
    ''' Term1InvoiceLineID_DLInvoiceLineLK. Every field follows the same pattern: a read-only value,
    ''' a Label, a Visible rule and, for most fields, a Formatted text. VSEditor links each property
    ''' to its tblDLInvoiceLine column, and here MaxLength:=1 limits the column to a one-character
    ''' code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            ' The designer gets a fixed sample so the screen has something to show without an
            ' invoice line. "P" makes the Formatted property read "Percentage".
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim sRtn As String = ""
            ' The user hook is asked first. When it returns True, whatever it put in sRtn is
            ' returned unchanged and the built-in mapping is skipped.
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", sRtn) Then
                ' A missing value becomes an empty string, the same text an unknown code gets, so
                ' callers never receive Nothing from this property.
                If Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                    sRtn = ""
                Else
                    ' Only the codes "P" and "V" are given text. Any other stored code is shown as
                    ' an empty string, not as the raw code.
                    Select Case Term1InvoiceLineID_SiblingDiscountType
                            Case "P"
                                sRtn = "Percentage"
                            Case "V"
                                sRtn = "Value"
                            Case Else
                                sRtn = ""
                        End Select
                End If
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim sRtn As String = ""
            ' The user label wins when it is set. Otherwise the label comes from XperiosLanguage,
            ' keyed by the column name, with the spaced English text passed as the default.
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            ' The user code rule is checked first and always wins. Show or Hide ends the decision,
            ' and only Notspecified falls through to the default rule below.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' With no user rule, Insert mode hides a blank type. VB's = treats Nothing
                        ' and "" as equal, so an invoice line that is not loaded also hides the
                        ' field. In every other view mode the field shows even when it is blank.
                        If Term1InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value not listed here hides the field. A new member of
                ' that enum will therefore hide every field until it is handled in each of these
                ' Select blocks.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            ' Each choice of the discount type has its own visibility key, so a user rule can hide
            ' "Percentage" or "Value" by itself. These keys ignore the view mode and the current
            ' value, and with no rule both choices show.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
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
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            ' This is the same rule as the Percentage choice, keyed separately, so hiding one
            ' choice leaves the other as it is.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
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
#Region "Term1InvoiceLineID.SiblingDiscountValue"
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' In design mode the numeric fields return 1.00, so they show as visible and non-zero
            ' in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", sRtn) Then
                ' No format is given, so the Single is printed in general format for the current
                ' culture. For example, 10 prints "10", and 12.5 prints "12.5", or "12,5" in
                ' cultures that use a decimal comma.
                sRtn = $"{Term1InvoiceLineID_SiblingDiscountValue}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' This is an exact Single comparison. In Insert mode only a stored 0 hides
                        ' the field, so a value of 0.001 still shows, and so does any negative
                        ' value.
                        If Term1InvoiceLineID_SiblingDiscountValue = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.SiblingDiscount"
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", sRtn) Then
                ' The :c format uses the current culture's currency symbol and decimal places. For
                ' example, 12.5 shows as "£12.50" under en-GB and as "12,50 €" under fr-FR.
                sRtn = $"{Term1InvoiceLineID_SiblingDiscount:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' In Insert mode a Decimal of 0 or 0.00 hides the field, while a negative
                        ' amount such as -5.00 counts as non-zero and shows. Outside Insert the
                        ' field shows whatever the value is.
                        If Term1InvoiceLineID_SiblingDiscount = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.MultiDiscountType"
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As String
        Get
            ' The design-mode sample here is descriptive text, unlike the one-character sample the
            ' sibling type uses.
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Multi discount type has no Formatted property, so any view of it shows the stored code as it
    ''' is, not the Percentage or Value text the sibling type gets.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' The multi discount type follows the same blank rule as the sibling type:
                        ' hidden only in Insert mode and only when it is empty or Nothing.
                        If Term1InvoiceLineID_MultiDiscountType = "" Then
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
#End Region
#Region "Term1InvoiceLineID.MultiDiscountValue"
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", sRtn) Then
                ' This follows the sibling value: general format with no currency symbol, because
                ' the value may be a percentage or an amount depending on the discount type.
                sRtn = $"{Term1InvoiceLineID_MultiDiscountValue}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' The multi discount value uses the same exact Single zero test as the
                        ' sibling value, so only a stored 0 hides it in Insert mode.
                        If Term1InvoiceLineID_MultiDiscountValue = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.MultiDiscount"
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", sRtn) Then
                sRtn = $"{Term1InvoiceLineID_MultiDiscount:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' The multi discount amount hides in Insert mode only at exactly zero,
                        ' matching the sibling discount amount.
                        If Term1InvoiceLineID_MultiDiscount = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.Discount"
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Discount
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Discount", sRtn) Then
                sRtn = $"{Term1InvoiceLineID_Discount:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Discount", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' The overall discount follows the same Insert-mode zero rule as the
                        ' sibling and multi discounts.
                        If Term1InvoiceLineID_Discount = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.DeliveryCharge"
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", sRtn) Then
                sRtn = $"{Term1InvoiceLineID_DeliveryCharge:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        If Term1InvoiceLineID_DeliveryCharge = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.UnitCharge"
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.UnitCharge
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_UnitCharge", sRtn) Then
                sRtn = $"{Term1InvoiceLineID_UnitCharge:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_UnitCharge", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        If Term1InvoiceLineID_UnitCharge = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.GoodsValue"
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                ' Goods value follows the same Decimal zero rule as the discounts. In Insert mode
                ' 0 hides it, and any other amount shows.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", sRtn) Then
                sRtn = $"{Term1InvoiceLineID_GoodsValue:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        If Term1InvoiceLineID_GoodsValue = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.VATValue"
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                ' The VAT amount is shown with the same currency formatting as the goods value, so
                ' both read in the current culture's currency.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.VATValue
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_VATValue", sRtn) Then
                sRtn = $"{Term1InvoiceLineID_VATValue:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATValue", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        If Term1InvoiceLineID_VATValue = 0 Then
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
#End Region
#Region "Term1InvoiceLineID.Narrative"
    ''' <summary>
    ''' The column allows up to 255 characters. There is no Formatted property, so the narrative is
    ''' shown as stored, and in Insert mode a blank or missing narrative hides the field.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            ' The design-mode narrative is placeholder text, so the designer shows the field as
            ' visible.
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Narrative", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' A Nothing narrative equals "" under VB's string =, so in Insert mode a
                        ' line without narrative hides the field rather than throwing.
                        If Term1InvoiceLineID_Narrative = "" Then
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
#End Region
#Region "Term1InvoiceLineID.LedgerCode"
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.LedgerCode
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                    End If
                    ' This field has no empty test, so when no rule is given it shows in every
                    ' view mode, Insert included, even when no line is loaded.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Term1InvoiceLineID.ServiceType"
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_ServiceType", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                    End If
                    ' Like the ledger code, the service type has no empty test and shows in every
                    ' view mode when no rule is given.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Term1InvoiceLineID.SourceType"
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Source type is the only numeric field here given named text, not a number format. Its
    ''' Formatted hook still runs before the mapping.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SourceType", sRtn) Then
                ' The byte is compared against enumInvoiceItemSource members. A value with no Case
                ' here, including any member added to the enum later, gives an empty string.
                Select Case Term1InvoiceLineID_SourceType
                            Case enumInvoiceItemSource.Manual : sRtn = "Manual"
                            Case enumInvoiceItemSource.[TuitionCharge] : sRtn = "Tuition Charge"
                            ' This option shows the shorter text "Audition", while most
                            ' neighbouring options end in "Charge".
                            Case enumInvoiceItemSource.[AuditionCharge] : sRtn = "Audition"
                            Case enumInvoiceItemSource.[EventCharge] : sRtn = "Event Charge"
                            Case enumInvoiceItemSource.[Study] : sRtn = "Study Charge"
                            Case enumInvoiceItemSource.[ExamSession] : sRtn = "Exam Session Charge"
                            Case enumInvoiceItemSource.GroupExtra : sRtn = "Group Membership Extra"
                            Case enumInvoiceItemSource.EventExtra : sRtn = "Event Extra"
                            Case enumInvoiceItemSource.Accompanist : sRtn = "Exam Session Accompanist"
                            Case enumInvoiceItemSource.DeliveryCharge : sRtn = "Delivery Charge"
                            Case enumInvoiceItemSource.GroupMembership : sRtn = "Group Membership"
                            Case enumInvoiceItemSource.ExamCertificateCost : sRtn = "Exam Certificate Cost"
                            Case enumInvoiceItemSource.ResourcePurchase : sRtn = "Resource Purchase"
                            Case enumInvoiceItemSource.[HireCharge] : sRtn = "Hire Charge"
                            Case enumInvoiceItemSource.[SchoolContract] : sRtn = "School Contract"
                            Case enumInvoiceItemSource.TuitionSubsidy : sRtn = "Tuition Subsidy"
                            Case enumInvoiceItemSource.HireSubsidy : sRtn = "Hire Subsidy"
                            Case Else
                                sRtn = ""
                        End Select
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SourceType", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return sRtn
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
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                    End If
                    ' Source type shows in every view mode when no rule is given. A stored 0 does
                    ' not hide it, unlike the numeric fields above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Of all the source options, only Manual has its own visibility key. With no rule it shows in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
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
#End Region

End Class
