#Region " Imports "

Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

#End Region

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' This part of HireViewModel exposes fields of the second-term invoice line, read through
    ''' Term2InvoiceLineID_DLInvoiceLineLK, as read-only values. Most fields also have
    ''' _Formatted, _Label and _Visible companions. Each _Visible property follows one rule. A
    ''' user-code Hide or Show wins. With Notspecified the field shows, except in GridCellEdit,
    ''' where an empty or zero value hides it. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            ' User-code visibility is looked up by this literal key, which mirrors the
            ' property name. Renaming the property does not change the key.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' VB string equality treats Nothing as equal to "", so this also hides
                        ' the field when the description is Nothing.
                        If Term2InvoiceLineID_DiscountDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any visibility value other than Hide, Show and Notspecified hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The sibling discount type is a one-character code. The formatter below maps only P and
    ''' V.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType() As String
        Get
            ' Design mode returns sample data so a designer surface renders without a loaded
            ' invoice line. The "P" sample formats as Percentage.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                ' The local copy means the lookup property is read once per call rather than
                ' twice.
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                ' With no invoice line the type is Nothing. The formatter turns that into
                ' empty text, and the GridCellEdit visibility check treats it as empty.
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.SiblingDiscountType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the sibling discount type code.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim result As String = ""
            ' If the user-code hook returns True, its text in result is returned as is and the
            ' code mapping below is skipped.
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountType", result) Then Return result
            If Term2InvoiceLineID_SiblingDiscountType Is Nothing Then
                result = ""
            Else
                ' Only exact P and V are mapped. Any other code shows as empty text, not as
                ' the raw code.
                Select Case Term2InvoiceLineID_SiblingDiscountType
                    Case "P"
                        result = "Percentage"
                    Case "V"
                        result = "Value"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Labels come from the user-code hook first. Otherwise they come from the language table,
    ''' keyed by the field name, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountType", label) Then Return label
            Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_SiblingDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility key for the Percentage choice of the sibling discount type. It has no value
    ''' of its own, so Notspecified shows it in every view mode, GridCellEdit included.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Percentage")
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
    ''' <summary>
    ''' Same rule as the Percentage key, for the Value choice.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Value")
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

    ''' <summary>
    ''' Stored as Single, unlike the Decimal money amounts further down.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                ' Returning Nothing from a Single property yields 0. A missing invoice line
                ' therefore reads the same as a zero value, both here and in the visibility
                ' check.
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.SiblingDiscountValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountValue", result) Then Return result
            ' The default text is the Single's plain ToString in the current culture, with no
            ' percent or currency sign and no fixed number of places. For example, 12.5 shows
            ' as 12.5, or as 12,5 under a comma-decimal culture.
            result = $"{Term2InvoiceLineID_SiblingDiscountValue}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountValue", label) Then Return label
            Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A genuine zero and a missing invoice line both read as 0, so both
                        ' hide the field in GridCellEdit.
                        If Term2InvoiceLineID_SiblingDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A money amount held as Decimal, unlike the Single discount values.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                ' Returning Nothing from a Decimal property yields 0. A missing invoice line
                ' therefore formats as a zero currency amount, not as empty text.
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.SiblingDiscount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", result) Then Return result
            ' The c format uses the current culture's currency symbol and decimal places. For
            ' example, 12.5 shows as £12.50 under en-GB and as $12.50 under en-US.
            result = $"{Term2InvoiceLineID_SiblingDiscount:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", label) Then Return label
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A real zero discount is hidden in GridCellEdit, not only a missing
                        ' line, since both compare equal to 0.
                        If Term2InvoiceLineID_SiblingDiscount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Multi-discount type code, limited to one character by the editor attribute.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                ' A missing line gives Nothing, which the GridCellEdit check below treats as
                ' empty.
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.MultiDiscountType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountType", label) Then Return label
            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_MultiDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Single handling as the sibling discount value. A missing line reads as 0, and the
    ''' value formats without a currency sign.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                ' Returning Nothing here yields 0, so the zero check in the visibility
                ' property also covers a missing line.
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.MultiDiscountValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscountValue", result) Then Return result
            ' Plain culture-dependent number text, as for the sibling discount value.
            result = $"{Term2InvoiceLineID_MultiDiscountValue}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountValue", label) Then Return label
            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_MultiDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Decimal handling as SiblingDiscount. A missing line shows as a zero currency
    ''' amount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.MultiDiscount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", result) Then Return result
            ' Currency text in the current culture. For example, 3 shows as £3.00 under en-GB.
            result = $"{Term2InvoiceLineID_MultiDiscount:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", label) Then Return label
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_MultiDiscount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Overall line discount. The same zero-for-missing rule applies as for the other Decimal
    ''' amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term2InvoiceLineID_Discount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.Discount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Discount_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Discount", result) Then Return result
            result = $"{Term2InvoiceLineID_Discount:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Discount_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Discount", label) Then Return label
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A zero discount hides the field in GridCellEdit, whether the line
                        ' holds 0 or is missing.
                        If Term2InvoiceLineID_Discount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Delivery charge on the line, as Decimal. A missing line gives 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.DeliveryCharge
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_DeliveryCharge", result) Then Return result
            ' Formatted as currency in the current culture, so a missing line shows as a zero
            ' amount rather than blank.
            result = $"{Term2InvoiceLineID_DeliveryCharge:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_DeliveryCharge", label) Then Return label
            Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_DeliveryCharge = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-unit charge on the line, as Decimal. A missing line gives 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.UnitCharge
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_UnitCharge", result) Then Return result
            result = $"{Term2InvoiceLineID_UnitCharge:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_UnitCharge", label) Then Return label
            Return XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A zero unit charge hides the field in GridCellEdit, the same as a
                        ' missing line.
                        If Term2InvoiceLineID_UnitCharge = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Goods value on the line, as Decimal. A missing line gives 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.GoodsValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_GoodsValue", result) Then Return result
            result = $"{Term2InvoiceLineID_GoodsValue:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_GoodsValue", label) Then Return label
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_GoodsValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VAT amount on the line, as Decimal. A missing line gives 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term2InvoiceLineID_VATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.VATValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATValue", result) Then Return result
            result = $"{Term2InvoiceLineID_VATValue:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATValue", label) Then Return label
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A zero VAT amount is hidden in GridCellEdit, the same as a missing
                        ' line.
                        If Term2InvoiceLineID_VATValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text narrative, capped at 255 characters by the editor attribute. A missing line
    ''' gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_Narrative() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.Narrative
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Narrative", label) Then Return label
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' Both Nothing and "" hide the narrative in GridCellEdit, because VB
                        ' string equality treats them as equal.
                        If Term2InvoiceLineID_Narrative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid code with no display mapping here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    ' Returning Nothing from a Guid property yields the default Guid value for
                    ' a missing line.
                    Return Nothing
                Else
                    Return model.LedgerCode
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_LedgerCode", label) Then Return label
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the value fields, Notspecified shows the ledger code in every
                    ' view mode, GridCellEdit included. Case Else is the only branch, so
                    ' ViewMode does not change the result.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid code. A missing line yields the default Guid value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.ServiceType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_ServiceType", label) Then Return label
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same always-visible rule as the ledger code: no empty-value check
                    ' applies in GridCellEdit.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte source code. Returning Nothing yields 0 when the invoice line is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term2InvoiceLineID_SourceType() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.SourceType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the numeric source code to display text. Unmapped codes give empty text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim result As String = ""
            ' If the user-code hook returns True, its text is used and the mapping below is
            ' skipped.
            If UserGetFormattedValue("Term2InvoiceLineID_SourceType", result) Then Return result
            ' Byte values compare numerically, so the order of the cases does not matter.
            ' Codes with no case, such as 7 to 10, 14 and anything above 21, show as empty
            ' text.
            Select Case Term2InvoiceLineID_SourceType
                ' Code 0 is also what a missing invoice line and design mode produce, so both
                ' display as Manual.
                Case 0
                    result = "Manual"
                Case 1
                    result = "Tuition Charge"
                Case 11
                    result = "Audition"
                Case 12
                    result = "Event Charge"
                Case 13
                    result = "Study Charge"
                Case 15
                    result = "Exam Session Charge"
                Case 16
                    result = "Group Membership Extra"
                Case 17
                    result = "Event Extra"
                Case 18
                    result = "Exam Session Accompanist"
                Case 19
                    result = "Delivery Charge"
                Case 2
                    result = "Group Membership"
                Case 20
                    result = "Exam Certificate Cost"
                Case 21
                    result = "Resource Purchase"
                Case 3
                    result = "Hire Charge"
                Case 4
                    result = "School Contract"
                Case 5
                    result = "Tuition Subsidy"
                Case 6
                    result = "Hire Subsidy"
                Case Else
                    result = ""
            End Select
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SourceType", label) Then Return label
            Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
        End Get
    End Property
End Class
