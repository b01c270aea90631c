' Exposes read-only display properties on the hire view model for several fields of a linked
' invoice line, each read through Term4InvoiceLineID_DLInvoiceLineLK with the null-conditional
' operator. Each field has a set of companions keyed by the same name prefix: a _Formatted text, a
' _Label caption and a _Visible flag, so a view can bind them together. Every companion first asks
' an overridable hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) using
' the base property's name, and uses its built-in behaviour only when the hook does not decide. In
' design mode the base properties return fixed sample values instead of reading the link.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.BillingBase

Partial Public Class HireViewModel


#Region "LKDLInvoiceLine"


#Region "tblDLInvoiceLine.RemissionAmt - Decimal /remi001.BillingGeneral/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.DiscountCodeID - LongInteger /disc001.BillingGeneral/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.DiscountCodeAmt - Decimal /disc003.BillingGeneral/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.DiscountDsc - String /disc004.BillingGeneral/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.SiblingDiscountType - String /dis008.Billing/VB/VM.vm"
    'Indicates if sibling discount is in perc or value. blank indicates no discount
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType As String
        Get
            ' The design-time check comes first so the designer never dereferences the linked
            ' record; "P" is one of the two codes the formatted property recognises.
            If Bootstrapper.IsDesignMode Then Return "P" 'Design time return
            ' With no linked invoice line, ?. yields Nothing rather than throwing, and the
            ' companions below treat that as an empty value.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim rValue As String = ""
            ' When the hook returns True, rValue is returned as it stands after the call and the
            ' code-to-text mapping is skipped.
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscountType), rValue) Then
                ' Nothing is caught here so a missing link gives "" before Select Case is reached.
                If Me.Term4InvoiceLineID_SiblingDiscountType Is Nothing Then
                    rValue = ""
                Else
                    ' Each case returns directly instead of setting rValue: "V" gives "Value",
                    ' while any unknown code such as "X" gives "".
                    Select Case Me.Term4InvoiceLineID_SiblingDiscountType
                        Case "P" : Return "Percentage"
                        Case "V" : Return "Value"
                        Case Else : Return ""
                    End Select
                End If
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim rValue As String = ""
            ' The hook may supply a caption of its own; only when it returns False is the language
            ' lookup used.
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscountType), rValue) Then
                ' The first argument is the lookup key and the second is the English caption
                ' passed with it; both must change together if the field is renamed.
                rValue = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            ' Hide and Show from the hook are final, Notspecified falls through to the view-mode
            ' rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only EditChange mode hides an empty value; every other view mode shows the
                    ' field even when it is blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' VB string equality treats Nothing as equal to "", so both a missing link
                        ' and a blank type hide the field here.
                        If Me.Term4InvoiceLineID_SiblingDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the percentage option of the sibling discount type. The literal key is used because
    ''' no property of that name exists for NameOf. Unlike the base field, Notspecified always shows
    ''' it, with no check of the value or the view mode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            ' The key string must match exactly what the hook compares against, because a typo
            ' would silently fall to Notspecified and show the option.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the value option, with the same rules as the percentage option: a literal key, and
    ''' Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.SiblingDiscountValue - Single /dis009.Billing/VB/VM.vm"
    'Default diff field is SiblingDiscountValue -> Term4InvoiceLineID_SiblingDiscountValue  
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' The design sample is non-zero, so the EditChange rule below would keep the field
            ' visible in a designer preview.
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim rValue As String = ""
            ' The hook is checked first, exactly as for the type field, using this property's own
            ' name as the key.
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscountValue), rValue) Then
                ' The "{0}" pattern uses the current culture with no unit added, so 2.5 shows as
                ' "2.5" or "2,5" depending on locale, even when the type is "P".
                rValue = String.Format("{0}", Term4InvoiceLineID_SiblingDiscountValue)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscountValue), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' A zero value counts as no discount in EditChange mode and hides the
                        ' field; other modes still show 0.
                        If Me.Term4InvoiceLineID_SiblingDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.SiblingDiscount - Decimal /dis012.Billing/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.MultiDiscountType - String /dis017.Billing/VB/VM.vm"
    'Indicates if multi discount is in perc or value. blank indicates no discount
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType As String
        Get
            ' This design-time sample is descriptive text rather than one of the single-letter
            ' codes used above.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)" 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property
    ''' <summary>
    ''' Unlike the sibling discount type, this field has no _Formatted companion here, so a view
    ''' bound to it shows the raw code.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscountType), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            ' The same three-way rule applies: a hook decision wins, and Notspecified defers to
            ' the view mode.
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' A missing link and a blank code are both hidden here, because Nothing
                        ' compares equal to "".
                        If Me.Term4InvoiceLineID_MultiDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.MultiDiscountValue - Single /dis018.Billing/VB/VM.vm"
    'Default diff field is MultiDiscountValue -> Term4InvoiceLineID_MultiDiscountValue  
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' The value is read from the same linked invoice line as the multi discount type, so
            ' the type and the value always come from one record.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_MultiDiscountValue), rValue) Then
                ' This uses the same culture-dependent default formatting as the sibling discount
                ' value, with no percent or currency sign added.
                rValue = String.Format("{0}", Term4InvoiceLineID_MultiDiscountValue)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscountValue), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' In EditChange mode a zero multi discount value hides the field, matching
                        ' the rule for the sibling discount value.
                        If Me.Term4InvoiceLineID_MultiDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.MultiDiscount - Decimal /dis021.Billing/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.Discount - Decimal /dis036.Billing/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.DeliveryCharge - Decimal /del007.Billing/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.UnitCharge - Decimal /del008.Billing/VB/VM.vm"
    'Default diff field is UnitCharge -> Term4InvoiceLineID_UnitCharge  
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge As Decimal
        Get
            ' The design sample 1 shows as a small currency amount in a preview.
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' The value is read from the linked invoice line like the discount fields above it.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_UnitCharge), rValue) Then
                ' "{0:c}" applies the current culture's currency format, so 12.5 under en-GB
                ' becomes "£12.50", and another culture changes both the symbol and the
                ' separators.
                rValue = String.Format("{0:c}", Term4InvoiceLineID_UnitCharge)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_UnitCharge), rValue) Then
                ' The key "UnitCharge" has the English caption "Unit Charge"; a caption supplied
                ' by the hook replaces both.
                rValue = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_UnitCharge))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' In EditChange mode a zero charge hides the field, so a free line shows
                        ' no unit charge there, while other view modes display the formatted zero.
                        If Me.Term4InvoiceLineID_UnitCharge = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.GoodsValue - Decimal /gos007.Billing/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.VATValue - Decimal /vat005.Billing/VB/VM.vm"
#End Region
#Region "tblDLInvoiceLine.Narrative - String /xfLedger001.LedgerWizard/VB/VM.vm"
#End Region
#End Region

#Region "CUSTOM CODE"

#End Region

End Class
