Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.BillingBase

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


#Region "LKDLInvoiceLine"


#Region "tblDLInvoiceLine.RemissionAmt - Decimal /remi001.BillingGeneral/VB/VM.vm"
    'Default diff field is RemissionAmt -> Term4InvoiceLineID_RemissionAmt  
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim rValue As String = ""
            ' The user hook comes first. When it returns True, the text it put in rValue is used
            ' as is, even if empty, and the currency default below is skipped.
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_RemissionAmt), rValue) Then
                ' "{0:c}" formats in the current culture's currency. For example, 12.5 shows as
                ' "£12.50" under en-GB and "$12.50" under en-US.
                rValue = String.Format("{0:c}", Term4InvoiceLineID_RemissionAmt)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim rValue As String = ""
            ' A user label override wins. Otherwise the language string is looked up under the
            ' bare field name, not the Term4InvoiceLineID_ prefixed property name.
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_RemissionAmt), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            ' UserCodeCheckVisibility overrides first: Hide and Show are final whatever the value.
            ' Only Notspecified falls through to the value rule, and any other enum value hides
            ' the field.
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The zero rule applies only in EditChange mode. Every other view mode shows
                    ' the field even when it is zero, so a read view still lists the empty
                    ' amounts.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Only an exact zero hides the field. A negative remission still shows.
                        If Me.Term4InvoiceLineID_RemissionAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.DiscountCodeID - LongInteger /disc001.BillingGeneral/VB/VM.vm"
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID As System.Guid?
        Get
            ' The designer gets a non-null value, so HasValue is True and the field is laid out
            ' there.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Design time return
            ' Nothing when there is no linked invoice line or the line has no discount code. The
            ' visibility rule below treats both cases the same.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountCodeID), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountCodeID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' No discount code means no value, so edit mode hides the field. There is
                        ' no zero test here because the property is a nullable Guid, not a number.
                        If Not Me.Term4InvoiceLineID_DiscountCodeID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.DiscountCodeAmt - Decimal /disc003.BillingGeneral/VB/VM.vm"
    'Default diff field is DiscountCodeAmt -> Term4InvoiceLineID_DiscountCodeAmt  
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' The designer gets a non-zero value so the field is not hidden by the edit-mode zero
            ' rule and can be laid out.
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' The linked line is reached through ?., so the value depends on the DiscountCodeAmt
            ' held by Term4InvoiceLineID_DLInvoiceLineLK.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_DiscountCodeAmt), rValue) Then
                rValue = String.Format("{0:c}", Term4InvoiceLineID_DiscountCodeAmt)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountCodeAmt), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountCodeAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Same rule as the other amounts: only exactly zero hides, and only in
                        ' EditChange mode.
                        If Me.Term4InvoiceLineID_DiscountCodeAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.DiscountDsc - String /disc004.BillingGeneral/VB/VM.vm"
    'Description of the discount
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)" 'Design time return
            ' Reached through ?., so this is Nothing when there is no linked invoice line.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountDsc), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' VB string = treats Nothing as equal to "", so a missing linked line and
                        ' an empty description both hide the field in edit mode.
                        If Me.Term4InvoiceLineID_DiscountDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.SiblingDiscountType - String /dis008.Billing/VB/VM.vm"
    'Indicates if sibling discount is in perc or value. blank indicates no discount
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType As String
        Get
            ' "P" in the designer so the Formatted property shows "Percentage" there instead of an
            ' empty string.
            If Bootstrapper.IsDesignMode Then Return "P" 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscountType), rValue) Then
                ' Nothing gives "" through rValue. Non-null codes leave through the Returns in the
                ' Select, so rValue is not used on that path.
                If Me.Term4InvoiceLineID_SiblingDiscountType Is Nothing Then
                    rValue = ""
                Else
                    ' Only "P" and "V" have display text. A blank or any other code comes out as
                    ' "". The two texts are fixed English strings and do not pass through
                    ' XperiosLanguage the way the labels do.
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
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscountType), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Nothing and "" are equal under VB string =, so a missing line and a
                        ' blank type ("no discount" per the field comment) both hide in edit mode.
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
    ''' The key is a literal string, not NameOf, so renaming this property does not update the key
    ''' passed to the user hook. The two must be kept in step by hand.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user setting this option is always visible. There is no view-mode or
                ' value test, unlike the field properties.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Literal key as for Percentage above. It has the same rule: shown unless the user hook says
    ''' Hide or returns an unlisted value.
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
            ' A non-zero design-time value keeps the field visible in edit mode in the designer.
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscountValue), rValue) Then
                ' A plain "{0}" with no currency symbol. The number is the same whether
                ' SiblingDiscountType is P or V, so 10 reads as "10" either way. It uses the
                ' current culture's decimal separator, so 12.5 is "12,5" under de-DE.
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
                        ' A Single compared with 0: only an exact zero hides, so a tiny non-zero
                        ' value still shows.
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
    'Default diff field is SiblingDiscount -> Term4InvoiceLineID_SiblingDiscount  
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscount), rValue) Then
                ' This is the money amount of the sibling discount, so it gets currency format,
                ' unlike SiblingDiscountValue, which may be a percentage.
                rValue = String.Format("{0:c}", Term4InvoiceLineID_SiblingDiscount)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscount), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Hidden in edit mode only when the amount is exactly zero.
                        If Me.Term4InvoiceLineID_SiblingDiscount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.MultiDiscountType - String /dis017.Billing/VB/VM.vm"
    'Indicates if multi discount is in perc or value. blank indicates no discount
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType As String
        Get
            ' Design-time text only, so the field has something to display in the designer.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)" 'Design time return
            ' A string, so Nothing when there is no linked line. This field has no Formatted
            ' property here, so P and V are not mapped to display text the way they are for the
            ' sibling type.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property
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
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Nothing equals "" under VB string =, so both a missing line and a blank
                        ' type hide in edit mode.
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
            ' A non-zero design-time value keeps the field visible in edit mode.
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_MultiDiscountValue), rValue) Then
                ' A plain number with no currency symbol, as with SiblingDiscountValue, because
                ' MultiDiscountType decides whether it is a percentage or a value.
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
                        ' Single compared with 0: only exact zero hides, and only in EditChange
                        ' mode.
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
    'Default diff field is MultiDiscount -> Term4InvoiceLineID_MultiDiscount  
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_MultiDiscount), rValue) Then
                ' The currency amount of the multiple-activity discount, formatted in the current
                ' culture.
                rValue = String.Format("{0:c}", Term4InvoiceLineID_MultiDiscount)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscount), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Hidden in edit mode only when exactly zero.
                        If Me.Term4InvoiceLineID_MultiDiscount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.Discount - Decimal /dis036.Billing/VB/VM.vm"
    'Default diff field is Discount -> Term4InvoiceLineID_Discount  
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' The overall Discount is read from the linked line as is. It is not summed here from
            ' the code, sibling and multi discounts.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_Discount), rValue) Then
                rValue = String.Format("{0:c}", Term4InvoiceLineID_Discount)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Discount), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Hidden in edit mode only when exactly zero. Other modes always show it.
                        If Me.Term4InvoiceLineID_Discount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.DeliveryCharge - Decimal /del007.Billing/VB/VM.vm"
    'Default diff field is DeliveryCharge -> Term4InvoiceLineID_DeliveryCharge  
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' The delivery charge is read straight from the linked line. It is a separate value
            ' from UnitCharge and GoodsValue, with nothing combined here.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_DeliveryCharge), rValue) Then
                rValue = String.Format("{0:c}", Term4InvoiceLineID_DeliveryCharge)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DeliveryCharge), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DeliveryCharge))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' A zero delivery charge is hidden in edit mode, so lines without delivery
                        ' show no delivery row there.
                        If Me.Term4InvoiceLineID_DeliveryCharge = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.UnitCharge - Decimal /del008.Billing/VB/VM.vm"
    'Default diff field is UnitCharge -> Term4InvoiceLineID_UnitCharge  
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_UnitCharge), rValue) Then
                rValue = String.Format("{0:c}", Term4InvoiceLineID_UnitCharge)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_UnitCharge), rValue) Then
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
                        ' Hidden in edit mode only when exactly zero.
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
    'Default diff field is GoodsValue -> Term4InvoiceLineID_GoodsValue  
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' Read from the linked line as stored. This property does not recompute it from unit
            ' charge, delivery or discounts.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_GoodsValue), rValue) Then
                rValue = String.Format("{0:c}", Term4InvoiceLineID_GoodsValue)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_GoodsValue), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' Hidden in edit mode only when exactly zero.
                        If Me.Term4InvoiceLineID_GoodsValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.VATValue - Decimal /vat005.Billing/VB/VM.vm"
    'Default diff field is VATValue -> Term4InvoiceLineID_VATValue  
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term4InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Design time return
            ' Read from the linked line as stored. It is not derived here from GoodsValue.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_VATValue), rValue) Then
                ' Currency format in the current culture, like the other money fields.
                rValue = String.Format("{0:c}", Term4InvoiceLineID_VATValue)
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_VATValue), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditChange Then
                        ' A zero VAT value is hidden in edit mode and shown in every other mode.
                        If Me.Term4InvoiceLineID_VATValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "tblDLInvoiceLine.Narrative - String /xfLedger001.LedgerWizard/VB/VM.vm"
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_Narrative As String
        Get
            ' Design-time text only, so the field has something to display in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)" 'Design time return
            ' Nothing when there is no linked line. Only a label is given for this field here,
            ' with no Formatted or Visible property.
            Return Me.Term4InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Narrative), rValue) Then
                rValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return rValue
        End Get
    End Property
#End Region
#End Region

#Region "CUSTOM CODE"

#End Region

End Class
