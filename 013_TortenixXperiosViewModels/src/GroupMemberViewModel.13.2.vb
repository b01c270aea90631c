Imports System.ComponentModel
Imports Tortenix.Xperios.Core


Partial Public Class GroupMemberViewModel
Inherits PupilActivityViewModel

 ''' <summary>
 ''' Each invoice line field is exposed through a value property, an optional _Formatted text, a
 ''' _Label and a _Visible flag. In every member, the key passed to the User* calls is the same text
 ''' as the property name before its suffix.
 ''' </summary>
 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Label As String
  Get
   Dim tmpValue As String = ""
   ' A user-defined label wins. Otherwise the text is looked up by key, with the second argument
   ' as its default text.
   If UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountType", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Visible As Boolean
  Get
   ' An explicit user Hide or Show always decides. With no user setting, any view mode other than
   ' Normal shows the field, and Normal mode shows it only when it holds a value.
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      ' In VB a Nothing string compares equal to "", so when no invoice line is linked this field
      ' is hidden in Normal mode, just as it is for an empty value.
      If Term6InvoiceLineID_SiblingDiscountType = "" Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  ' Reached only for a visibility value not handled above, and such a value hides the field.
  Return False
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
  Get
   ' Unlike the value fields, this flag has no value check. With no user setting it is shown in
   ' every view mode.
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Percentage")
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


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Value")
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

 <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue As Single
  Get
   ' This is a design-time placeholder. Because it is nonzero, a Normal-mode zero check does not
   ' hide the field in the designer.
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   ' Each getter calls the lookup itself rather than sharing a result with the other properties.
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' No linked invoice line reads as 0, which the visibility rule cannot tell apart from a real
   ' zero, so the field is hidden in Normal mode either way.
   If V0 Is Nothing Then Return 0
   Return V0.SiblingDiscountValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountValue", tmpValue) = False Then
    ' A Single has no format string here, so it prints as a plain number in the current culture,
    ' not as currency. For example, 12.5 shows as "12.5" under en-GB.
    tmpValue = $"{Term6InvoiceLineID_SiblingDiscountValue}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountValue", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountValue")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      ' This is an exact Single comparison, so only a stored value of exactly 0 hides the field;
      ' any tiny nonzero value keeps it visible.
      If Term6InvoiceLineID_SiblingDiscountValue = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.SiblingDiscount
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", tmpValue) = False Then
    ' ":c" uses the current culture's currency symbol and decimal places. For example, 12.5 shows
    ' as "£12.50" under en-GB and "12,50 €" under fr-FR.
    tmpValue = $"{Term6InvoiceLineID_SiblingDiscount:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_SiblingDiscount = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType As String
  Get
   If Bootstrapper.IsDesignMode Then
    ' The placeholder is not empty, so the empty-string visibility check keeps the field shown in
    ' the designer.
    Return "(MultiDiscountType Value)" ''This is just set to a Default Value for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' This returns Nothing rather than "", but the visibility check treats the two alike.
   If V0 Is Nothing Then Return Nothing
   Return V0.MultiDiscountType
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountType", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountType")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_MultiDiscountType = "" Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue As Single
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.MultiDiscountValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscountValue", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_MultiDiscountValue}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountValue", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountValue")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_MultiDiscountValue = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
 Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.MultiDiscount
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
  Get
   Dim tmpValue As String = ""
   ' User formatting, when present, replaces the currency text entirely. The culture format
   ' applies only when none is returned.
   If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_MultiDiscount:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
   End If
   Return tmpValue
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
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_MultiDiscount = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "Discount")>
 Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.Discount
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_Discount", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_Discount:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_Discount", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
   End If
   Return tmpValue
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
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_Discount = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
 Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.DeliveryCharge
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_DeliveryCharge", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_DeliveryCharge:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_DeliveryCharge", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
   End If
   Return tmpValue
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
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_DeliveryCharge = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "UnitCharge")>
 Public ReadOnly Property Term6InvoiceLineID_UnitCharge As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.UnitCharge
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_UnitCharge", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_UnitCharge:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_UnitCharge", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_UnitCharge")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_UnitCharge = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "GoodsValue")>
 Public ReadOnly Property Term6InvoiceLineID_GoodsValue As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.GoodsValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_GoodsValue:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
   End If
   Return tmpValue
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
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_GoodsValue = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "VATValue")>
 Public ReadOnly Property Term6InvoiceLineID_VATValue As Decimal
  Get
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return 0
   Return V0.VATValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_VATValue_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_VATValue", tmpValue) = False Then
    tmpValue = $"{Term6InvoiceLineID_VATValue:c}"
   End If
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_VATValue_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_VATValue", tmpValue) = False Then
    ' The default text here has no space, unlike the other labels, so it shows exactly as
    ' "VATValue" when no translation or user label applies.
    tmpValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
   End If
   Return tmpValue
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
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_VATValue = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
 Public ReadOnly Property Term6InvoiceLineID_Narrative As String
  Get
   If Bootstrapper.IsDesignMode Then
    ' The placeholder is not empty, so in Normal mode the narrative stays visible in the designer.
    Return "(Narrative Value)" ''This is just set to a Default Value for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' A Nothing narrative compares equal to "" in the visibility check, so a missing line and an
   ' empty narrative both hide it in Normal mode.
   If V0 Is Nothing Then Return Nothing
   Return V0.Narrative
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_Narrative_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_Narrative", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
   End If
   Return tmpValue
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
     If ViewMode <> UpdateableViewModel.ViewModelModeEnum.Normal Then
      Return True
     Else
      If Term6InvoiceLineID_Narrative = "" Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "LedgerCode")>
 Public ReadOnly Property Term6InvoiceLineID_LedgerCode As Guid
  Get
   If Bootstrapper.IsDesignMode Then
    Return Guid.Parse("00000000-0000-0000-0000-000000000000") ''This is just set to Default Guid for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' For a Guid, Return Nothing gives the type's default value, not a null reference, so callers
   ' never see null here.
   If V0 Is Nothing Then Return Nothing
   Return V0.LedgerCode
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
   End If
   Return tmpValue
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
     If ViewMode = UpdateableViewModel.ViewModelModeEnum.ConfigEdit Then
     End If
     ' With no user setting the ledger code is always shown, in every view mode, whatever its
     ' value and even when no invoice line is linked.
     Return True
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "ServiceType")>
 Public ReadOnly Property Term6InvoiceLineID_ServiceType As Guid
  Get
   If Bootstrapper.IsDesignMode Then
    Return Guid.Parse("00000000-0000-0000-0000-000000000000") ''This is just set to Default Guid for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   If V0 Is Nothing Then Return Nothing
   Return V0.ServiceType
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_ServiceType_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_ServiceType", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
   End If
   Return tmpValue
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
     ' With no user setting the service type is always shown, whatever its value.
     If ViewMode = UpdateableViewModel.ViewModelModeEnum.ConfigEdit Then
     End If
     Return True
  End Select
  Return False
  End Get
 End Property

 <VSEditor("tblDLInvoiceLine", "SourceType")>
 Public ReadOnly Property Term6InvoiceLineID_SourceType As Byte
  Get
   If Bootstrapper.IsDesignMode Then
    ' This placeholder formats as "Manual" in the designer.
    Return 0 ''This is just set to Default 0 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' A missing invoice line also reads as 0, so it formats as "Manual", the same as a real manual
   ' line.
   If V0 Is Nothing Then Return 0
   Return V0.SourceType
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SourceType_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_SourceType", tmpValue) = False Then
    ' The case labels are distinct constants, so their order does not matter; they are listed in
    ' text order, not numeric order. A code that is not listed, such as 7 to 10 or 14, gives an
    ' empty string. These names are fixed English text and do not go through XperiosLanguage,
    ' unlike the labels.
    Select Case Term6InvoiceLineID_SourceType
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
     Case Else
      Return ""
    End Select
   End If
   ' Reached only when the user formatting supplied the text; the built-in names above return
   ' straight out of the getter.
   Return tmpValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SourceType_Label As String
  Get
   Dim tmpValue As String = ""
   If UserGetLabelDsc("Term6InvoiceLineID_SourceType", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
   End If
   Return tmpValue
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
     ' With no user setting the source type is always shown, including the value 0 that also
     ' stands for a missing line.
     If ViewMode = UpdateableViewModel.ViewModelModeEnum.ConfigEdit Then
     End If
     Return True
  End Select
  Return False
  End Get
 End Property


 ''' <summary>
 ''' The per-option flags follow the simple rule: shown unless a user setting hides them. They do
 ''' not depend on the current SourceType value.
 ''' </summary>
 Public ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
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


 Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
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


 Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible As Boolean
  Get
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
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

End Class
