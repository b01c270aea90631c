' Exposes fields of the first-term invoice line linked to a hire as read-only properties on
' HireViewModel, each read from the object returned by Term1InvoiceLineID_DLInvoiceLineLK. Most
' fields get a set of properties: a value getter, an optional _Formatted text, a _Label text and a
' _Visible flag. The formatted, label and visibility getters first ask the hooks
' UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility, using the property name as
' the key, and use built-in behaviour only when the hook declines or gives no decision. The
' visibility fallback reads ViewMode and, for most fields, the field's own value, so it calls back
' through the value getter and the lookup. Nothing is cached here; each getter recomputes its
' result on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel
        
    
#Region "Related Controls"
#Region "LKDLInvoiceLine Related Controls"


#Region "LKDLInvoiceLine Related Controls - SiblingDiscount"
    
    ' SiblingDiscount
    
    ' SiblingDiscount
    
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' In design mode the lookup is skipped and a constant 1 is returned. The formatted
            ' text then shows a non-zero amount, and the zero check in SiblingDiscount_Visible
            ' never hides the control.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The lookup is read once into a local, so the null check and the field read below
            ' both use the same object.
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' When no invoice line is linked, Nothing is returned, and VB turns it into 0 for a
            ' Decimal. A missing line and a real zero discount therefore give the same result to
            ' every caller, including the Visible check.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.SiblingDiscount
        End Get
    End Property
    
    ''' <summary>
    ''' When UserGetFormattedValue returns False, the amount is formatted with the current culture's
    ''' currency pattern; for example, 12.5 under en-GB gives £12.50. When it returns True, whatever
    ''' text the hook left in rString is returned unchanged.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim rString = ""
            ' The key passed to the hook is the value property's name, so a hook picks out this
            ' field by that exact string.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", rString) = False Then
                rString = String.Format("{0:c}", Term1InvoiceLineID_SiblingDiscount)
            End If
            Return rString
        End Get
    End Property
    
    ' SiblingDiscount
    
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            ' The label comes from UserGetLabelDsc when it returns True. Otherwise it comes from
            ' XperiosLanguage, looked up under "SiblingDiscount", with "Sibling Discount" used
            ' when no translation is found.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return rString
        End Get
    End Property
    
    ' SiblingDiscount
    
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            ' There are three outcomes: the hook can force the control hidden or shown, and
            ' Notspecified passes the decision to the view-mode rule below.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value is checked only when ViewMode is None. A discount of 0, including
                    ' the 0 that comes from a missing invoice line, hides the control, while 2.50
                    ' shows it. In any other view mode the control is shown whatever the value.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' SiblingDiscount
                        
                        ' SiblingDiscount
                        
                        If Term1InvoiceLineID_SiblingDiscount = 0 Then Return False
                    End If
                    ' Reached when the mode is not None, or when the value is non-zero in mode
                    ' None.
                    Return True
            End Select
            ' Reached only when the hook returns some value other than Hide, Show or Notspecified;
            ' such a value hides the control.
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - MultiDiscount"
    
    ' MultiDiscount
    
    ' MultiDiscount
    
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            ' The design-mode constant 1 keeps the MultiDiscount control visible and formatted as
            ' one currency unit in a designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' A missing invoice line gives 0 here, because Nothing converts to the Decimal
            ' default.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.MultiDiscount
        End Get
    End Property
    
    ''' <summary>
    ''' Falls back to "{0:c}", so the culture decides the symbol and decimal places. For example, 3
    ''' might show as $3.00 under en-US, and the same value under fr-FR shows with a comma and a
    ''' trailing symbol.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim rString = ""
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", rString) = False Then
                rString = String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
            End If
            Return rString
        End Get
    End Property
    
    ' MultiDiscount
    
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            ' Hook text wins; otherwise the language table is looked up under "MultiDiscount",
            ' with "Multi Discount" as the fallback display text.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return rString
        End Get
    End Property
    
    ' MultiDiscount
    
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            ' The result for this control depends only on the hook answer, the current ViewMode
            ' and the MultiDiscount value read through the lookup.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode None, a MultiDiscount of exactly 0 hides the control; any
                    ' non-zero value, including a negative one such as -1.25, keeps it visible.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' MultiDiscount
                        
                        ' MultiDiscount
                        
                        If Term1InvoiceLineID_MultiDiscount = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Any hook result outside the three handled cases hides the control.
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - Discount"
    
    ' Discount
    
    ' Discount
    
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            ' The design-time value is 1, so the Discount field looks populated in a designer
            ' without touching the lookup.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' With no invoice line, the Decimal result is 0, which the Visible rule treats the
            ' same as a stored zero.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.Discount
        End Get
    End Property
    
    ''' <summary>
    ''' Discount text comes from the hook or from the currency format; for example, 7.5 under en-GB
    ''' shows as £7.50.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim rString = ""
            If UserGetFormattedValue("Term1InvoiceLineID_Discount", rString) = False Then
                rString = String.Format("{0:c}", Term1InvoiceLineID_Discount)
            End If
            Return rString
        End Get
    End Property
    
    ' Discount
    
    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            ' The key and the fallback text are both "Discount", so an untranslated label reads
            ' the same as the field name.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return rString
        End Get
    End Property
    
    ' Discount
    
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get
            ' Hide and Show from the hook override the value-based rule below.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode None, Discount = 0 hides the control; in every other mode it
                    ' stays visible even at 0.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' Discount
                        
                        ' Discount
                        
                        If Term1InvoiceLineID_Discount = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Reached only for an unhandled hook result, which is treated as hidden.
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - DeliveryCharge"
    
    ' DeliveryCharge
    
    ' DeliveryCharge
    
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' In design mode, DeliveryCharge reports 1 instead of reading the invoice line.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' No linked line yields 0 for this Decimal property.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.DeliveryCharge
        End Get
    End Property
    
    ''' <summary>
    ''' DeliveryCharge falls back to currency formatting; for example, 4.99 under en-GB shows as
    ''' £4.99.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim rString = ""
            If UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", rString) = False Then
                rString = String.Format("{0:c}", Term1InvoiceLineID_DeliveryCharge)
            End If
            Return rString
        End Get
    End Property
    
    ' DeliveryCharge
    
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            ' The hook label is used if supplied; otherwise the language string "DeliveryCharge"
            ' is used, with "Delivery Charge" as its fallback.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return rString
        End Get
    End Property
    
    ' DeliveryCharge
    
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            ' The field name passed as the key lets the hook hide or show DeliveryCharge
            ' independently of the other amounts.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode None, a delivery charge of 0 hides the control; a value such as
                    ' 4.99 shows it.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' DeliveryCharge
                        
                        ' DeliveryCharge
                        
                        If Term1InvoiceLineID_DeliveryCharge = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Unrecognised hook results hide the control.
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - GoodsValue"
    
    ' GoodsValue
    
    ' GoodsValue
    
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            ' Design mode returns the constant 1 for GoodsValue.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' A missing invoice line reads as a GoodsValue of 0.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.GoodsValue
        End Get
    End Property
    
    ''' <summary>
    ''' Without hook text, GoodsValue is shown in the culture's currency format; for example, 100
    ''' under en-GB gives £100.00.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim rString = ""
            If UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", rString) = False Then
                rString = String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
            End If
            Return rString
        End Get
    End Property
    
    ' GoodsValue
    
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            ' The label falls back to the "GoodsValue" language entry, with "Goods Value" as its
            ' default text.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return rString
        End Get
    End Property
    
    ' GoodsValue
    
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            ' The hook decides first; Notspecified falls through to the zero check for view mode
            ' None.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A GoodsValue of 0 in view mode None hides the control, whether it is stored
                    ' as 0 or comes from a missing line.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' GoodsValue
                        
                        ' GoodsValue
                        
                        If Term1InvoiceLineID_GoodsValue = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Any other hook result is treated as hidden.
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - VATValue"
    
    ' VATValue
    
    ' VATValue
    
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            ' Design mode gives VATValue the constant 1.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' No invoice line means a VATValue of 0 through the Decimal default.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.VATValue
        End Get
    End Property
    
    ''' <summary>
    ''' Hook text is preferred; otherwise VATValue is currency-formatted, so 20 under en-GB shows as
    ''' £20.00.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim rString = ""
            If UserGetFormattedValue("Term1InvoiceLineID_VATValue", rString) = False Then
                rString = String.Format("{0:c}", Term1InvoiceLineID_VATValue)
            End If
            Return rString
        End Get
    End Property
    
    ' VATValue
    
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            ' The fallback text passed here is the key itself, "VATValue", without a space, unlike
            ' most of the other labels in this class.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_VATValue", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return rString
        End Get
    End Property
    
    ' VATValue
    
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get
            ' This uses the same three-way hook handling as the other amounts.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode None, a VATValue of 0 hides the control; in other modes it
                    ' stays visible.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' VATValue
                        
                        ' VATValue
                        
                        If Term1InvoiceLineID_VATValue = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Unhandled hook results hide the control.
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - Narrative"
    
    ' Narrative
    
    ' Narrative
    
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            ' Design mode returns fixed sample text, so the Narrative control has something to
            ' show in a designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' For a String, Nothing stays Nothing here instead of becoming an empty string.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.Narrative
        End Get
    End Property
    
    ' Narrative
    
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            ' No _Formatted property exists for Narrative; only the label goes through the hook
            ' and the language table, with "Narrative" as both key and fallback.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Narrative", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return rString
        End Get
    End Property
    
    ' Narrative
    
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so in view mode None both
                    ' an empty narrative and a missing invoice line hide the control.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' Narrative
                        
                        ' Narrative
                        
                        If Term1InvoiceLineID_Narrative = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - LedgerCode"
    
    ' LedgerCode
    
    ' LedgerCode
    
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            ' In design mode, LedgerCode returns a constant parsed from a literal instead of
            ' reading the lookup.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' Returning Nothing from a Guid property yields the default Guid value, because Guid
            ' is a structure and cannot hold Nothing.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.LedgerCode
        End Get
    End Property
    
    ' LedgerCode
    
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            ' The label falls back to the language entry "LedgerCode", with "Ledger Code" as its
            ' default text.
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return rString
        End Get
    End Property
    
    ' LedgerCode
    
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The view-mode branch holds no check, so under Notspecified the LedgerCode
                    ' control is always shown, whatever its value and whatever the mode.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' LedgerCode
                        
                        ' LedgerCode
                        
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - ServiceType"
    
    ' ServiceType
    
    ' ServiceType
    
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            ' ServiceType returns a constant parsed Guid in design mode.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' A missing line gives the default Guid, because the property type is not nullable.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.ServiceType
        End Get
    End Property
    
    ' ServiceType
    
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ServiceType", rString) = False Then
                ' The label falls back to the language entry "ServiceType", with "Service Type" as
                ' its default text.
                rString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return rString
        End Get
    End Property
    
    ' ServiceType
    
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This branch is empty, so Notspecified always shows the ServiceType control.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' ServiceType
                        
                        ' ServiceType
                        
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - SourceType"
    
    ' SourceType
    
    ' SourceType
    
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            ' Design mode returns 0, which SourceType_Formatted renders as "Manual".
            If Bootstrapper.IsDesignMode = True Then Return 0
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' Nothing converts to 0 for a Byte, so a missing invoice line also formats as
            ' "Manual".
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.SourceType
        End Get
    End Property
    
    ''' <summary>
    ''' Without hook text, the byte code is mapped to a fixed English name. This text does not go
    ''' through XperiosLanguage, unlike the labels.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim rString = ""
            If UserGetFormattedValue("Term1InvoiceLineID_SourceType", rString) = False Then
                ' Select Case compares numbers, so listing the cases in text order (1, 11, 12 … 2,
                ' 20, 21, 3) has no effect. For example, 19 gives "Delivery Charge", 3 gives "Hire
                ' Charge", and 7 gives an empty string.
                Select Case Term1InvoiceLineID_SourceType
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 20
                        Return "Exam Certificate Cost"
                    Case 21
                        Return "Resource Purchase"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                    ' Codes with no name here, such as 7–10, 14 or 22 and above, give an empty
                    ' string.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook returned True, because each fallback case returns
            ' directly from inside the Select.
            Return rString
        End Get
    End Property
    
    ' SourceType
    
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceType", rString) = False Then
                ' The label falls back to the language entry "SourceType", with "Source Type" as
                ' its default text.
                rString = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return rString
        End Get
    End Property
    
    ' SourceType
    
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This branch has no value check, so under Notspecified the SourceType control
                    ' is shown in every view mode.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' SourceType
                        
                        ' SourceType
                        
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    
#Region "SourceType SubTypes"
    
    ''' <summary>
    ''' Each SourceType option has its own visibility key, formed from the field name plus the
    ''' option name. A hook can therefore hide single options such as Manual, while Notspecified
    ''' shows them.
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
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' Like every option flag here, this one ignores the current SourceType value and ViewMode;
    ''' only the hook answer can hide it.
    ''' </summary>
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
    
    ''' <summary>
    ''' The Audition option is shown unless the hook returns Hide or an unhandled value.
    ''' </summary>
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
    
    ''' <summary>
    ''' The key suffix is the option name without spaces, so this one is "ExamSessionCharge", not
    ''' the displayed "Exam Session Charge".
    ''' </summary>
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
    
    ''' <summary>
    ''' This DeliveryCharge option key is distinct from the DeliveryCharge amount key, so hiding one
    ''' does not affect the other.
    ''' </summary>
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
    
    ''' <summary>
    ''' This is the last option flag. It follows the same rule as the others: Hide gives False, and
    ''' Show or Notspecified gives True.
    ''' </summary>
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
    
#End Region
#End Region
#Region "LKDLInvoiceLine Related Controls - SourceID"
    
    ' SourceID
    
    ' SourceID
    
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode, SourceID returns a constant parsed Guid wrapped in the nullable
            ' type.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' Because the type is Guid?, Nothing here means no value at all, unlike the
            ' non-nullable Guid properties above.
            If LKObj Is Nothing Then Return Nothing
            ' A stored SourceID without a value passes through as Nothing as well, so callers
            ' cannot tell a missing line from an empty reference.
            Return LKObj.SourceID
        End Get
    End Property
    
    ' SourceID
    
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label As String
        Get
            Dim rString = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", rString) = False Then
                ' The label falls back to the language entry "SourceID", with "Source ID" as its
                ' default text.
                rString = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return rString
        End Get
    End Property
    
    ' SourceID
    
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode None, the control is hidden when SourceID has no value, whether
                    ' the line is missing or the field is empty. Any Guid value, including the
                    ' design-time constant, keeps it visible.
                    If ViewMode = ModelEditNew_ViewModes.None Then
                        ' SourceID
                        
                        ' SourceID
                        
                        If Term1InvoiceLineID_SourceID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    
#End Region
#Region "LKDLInvoiceLine Related Controls - ActivityRate"
    
    ' ActivityRate
    
    ' ActivityRate
    
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate As Guid?
        Get
            ' ActivityRate is nullable like SourceID, and design mode returns a constant parsed
            ' Guid.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKObj = Term1InvoiceLineID_DLInvoiceLineLK
            ' A missing invoice line gives an ActivityRate with no value.
            If LKObj Is Nothing Then Return Nothing
            Return LKObj.ActivityRate
        End Get
    End Property
    
#End Region
#End Region
    
#End Region
End Class
