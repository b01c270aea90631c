Imports Tortenix.Xperios.DataProxy.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Query

Partial Public Class GroupMemberViewModel
	Inherits PupilActivityViewModel
	#Region "Invoice / Subsidy"
	#Region "Term 2"
#Region "Term2InvoiceLineID_SubsidyTransLineID"
	
       ''' <summary>
       ''' Every field here follows one pattern. There is a value read from the term 2 invoice
       ''' line, a _Label and a _Visible, plus a _Formatted where display text is derived. The keys
       ''' passed to the User* helpers are string literals, so renaming a property leaves its
       ''' settings key as it was.
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Label As String
           Get
               Dim dsc As String = ""
               ' A user-specific label takes precedence. The empty branch keeps dsc as
               ' UserGetLabelDsc left it when the call returns True.
               If UserGetLabelDsc("Term2InvoiceLineID_SubsidyTransLineID", dsc) Then
               Else
                   ' Fallback: a language lookup keyed by the column name, with the English text
                   ' as the default.
                   dsc = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Visible As Boolean
           Get
               ' Visibility resolution order: an explicit Hide or Show from the user's settings
               ' always wins. Only Notspecified falls through to the default rule, and any other
               ' enum value hides the field.
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyTransLineID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Default rule: on a Create view the field shows only when it already
                       ' holds a value. Every other view mode shows it even when it is empty.
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           If Term2InvoiceLineID_SubsidyTransLineID Is Nothing Then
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
#Region "Term2InvoiceLineID_Bursary1"
	
   <VSEditor("tblDLInvoiceLine", "Bursary1")>
   Public ReadOnly Property Term2InvoiceLineID_Bursary1 As Guid?
       Get
           ' In design mode a fixed sample is returned and the invoice line is never read.
           If Bootstrapper.IsDesignMode Then
               ' The design sample is a non-null Guid, so the Is Nothing check in _Visible treats
               ' it as set.
               Dim value As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return value
           Else
               ' ?. yields Nothing when no term 2 invoice line is loaded, so the field reads as
               ' unset instead of failing on a null reference.
               Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary1_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_Bursary1", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary1_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' For Guid? fields, "empty" means Nothing. Any non-null ID, whatever
                           ' its value, makes the field show on Create.
                           If Term2InvoiceLineID_Bursary1 Is Nothing Then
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
#Region "Term2InvoiceLineID_Bursary2"
	
   <VSEditor("tblDLInvoiceLine", "Bursary2")>
   Public ReadOnly Property Term2InvoiceLineID_Bursary2 As Guid?
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary2_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_Bursary2", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary2_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           If Term2InvoiceLineID_Bursary2 Is Nothing Then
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
#Region "Term2InvoiceLineID_Bursary1Amt"
	
   <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
   Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt As Decimal
       Get
           ' A sample of 1 is non-zero, so the amount passes the Create-mode zero check and shows
           ' in the designer.
           If Bootstrapper.IsDesignMode Then
               Dim value As Decimal = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Formatted As String
           Get
               Dim formatted As String = ""
               ' A user-defined format takes precedence. Otherwise the currency fallback below
               ' applies.
               If UserGetFormattedValue("Term2InvoiceLineID_Bursary1Amt", formatted) Then
               Else
                   ' "c" uses the current culture's currency symbol and decimal places. For
                   ' example, 12.5 shows as £12.50 under en-GB and as $12.50 under en-US.
                   formatted = String.Format("{0:c}", Term2InvoiceLineID_Bursary1Amt)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_Bursary1Amt", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1Amt")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' For amounts, "empty" means exactly 0. A negative amount still counts
                           ' as a value and is shown.
                           If Term2InvoiceLineID_Bursary1Amt = 0 Then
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
#Region "Term2InvoiceLineID_Bursary2Amt"
	
   <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
   Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt As Decimal
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Decimal = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_Bursary2Amt", formatted) Then
               Else
                   formatted = String.Format("{0:c}", Term2InvoiceLineID_Bursary2Amt)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_Bursary2Amt", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2Amt")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Same zero rule as Bursary1Amt: only an exact 0 hides on Create.
                           If Term2InvoiceLineID_Bursary2Amt = 0 Then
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
#Region "Term2InvoiceLineID_Remission"
	
   <VSEditor("tblDLInvoiceLine", "Remission")>
   Public ReadOnly Property Term2InvoiceLineID_Remission As Guid?
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.Remission
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_Remission_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_Remission", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_Remission_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Remission")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Nothing, meaning no remission ID set or no invoice line loaded,
                           ' hides the field on Create.
                           If Term2InvoiceLineID_Remission Is Nothing Then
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
#Region "Term2InvoiceLineID_RemissionAmt"
	
   <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
   Public ReadOnly Property Term2InvoiceLineID_RemissionAmt As Decimal
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Decimal = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_RemissionAmt", formatted) Then
               Else
                   formatted = String.Format("{0:c}", Term2InvoiceLineID_RemissionAmt)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_RemissionAmt", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_RemissionAmt")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Only an exact 0 remission amount hides on Create.
                           If Term2InvoiceLineID_RemissionAmt = 0 Then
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
#Region "Term2InvoiceLineID_DiscountCodeID"
	
   <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
   Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID As Guid?
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeID", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' The discount code ID is treated like the bursary IDs: hidden on
                           ' Create only while it is Nothing.
                           If Term2InvoiceLineID_DiscountCodeID Is Nothing Then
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
#Region "Term2InvoiceLineID_DiscountCodeAmt"
	
   <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
   Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt As Decimal
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Decimal = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_DiscountCodeAmt", formatted) Then
               Else
                   ' Formatted as currency under the current culture, for example 5 as £5.00
                   ' under en-GB.
                   formatted = String.Format("{0:c}", Term2InvoiceLineID_DiscountCodeAmt)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeAmt", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeAmt")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           If Term2InvoiceLineID_DiscountCodeAmt = 0 Then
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
#Region "Term2InvoiceLineID_DiscountDsc"
	
   ''' <summary>
   ''' MaxLength 255 is handed to the editor through the attribute. The getter itself never trims
   ''' or checks length.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
   Public ReadOnly Property Term2InvoiceLineID_DiscountDsc As String
       Get
           If Bootstrapper.IsDesignMode Then
               ' The design sample is a non-empty string, so the field passes the Create-mode
               ' empty check in the designer.
               Dim value As String = "(DiscountDsc Value)"

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_DiscountDsc", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' VB's = operator treats Nothing and "" as equal, so a missing
                           ' description and an empty one both count as empty and hide the field
                           ' on a Create view.
                           If Term2InvoiceLineID_DiscountDsc = "" Then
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
#Region "Term2InvoiceLineID_SiblingDiscountType"
	
   ''' <summary>
   ''' MaxLength 1 matches the single-letter codes the formatter below understands.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
   Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType As String
       Get
           If Bootstrapper.IsDesignMode Then
               ' "P" is one of the two recognised codes, so the designer shows "Percentage" for
               ' this field.
               Dim value As String = "P"

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountType", formatted) Then
               Else
               ' Only the single-letter codes "P" and "V" map to text, and the text is fixed
               ' English rather than looked up through XperiosLanguage. Any other code, including
               ' Nothing or a lower-case letter, formats as "".
               Select Case Term2InvoiceLineID_SiblingDiscountType
                   Case "P"
                       formatted = "Percentage"
                   Case "V"
                       formatted = "Value"
                   Case Else
                       formatted = ""
               End Select
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountType", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
               End If
               Return dsc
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
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Nothing compares equal to "" here too, so an unset discount type
                           ' hides on Create.
                           If Term2InvoiceLineID_SiblingDiscountType = "" Then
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
       ''' <summary>
       ''' Percentage and Value have their own visibility keys, so user settings can hide either
       ''' choice separately. Unlike the field rules, Notspecified shows the choice in every view
       ''' mode, including Create, with no check on the current value.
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
	#End Region
#Region "Term2InvoiceLineID_SiblingDiscountValue"
	
   ''' <summary>
   ''' This is a Single, not a Decimal. It is a raw number whose unit depends on
   ''' SiblingDiscountType, a percentage for "P" and a value for "V".
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
   Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue As Single
       Get
           If Bootstrapper.IsDesignMode Then
               ' A sample of 1 is non-zero, so the field shows on Create in the designer.
               Dim value As Single = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountValue", formatted) Then
               Else
                   ' "{0}" adds no currency symbol and no fixed decimal places. For example, 12.5
                   ' shows as 12.5 and 10 as 10, with the current culture's decimal separator.
                   formatted = String.Format("{0}", Term2InvoiceLineID_SiblingDiscountValue)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountValue", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
               End If
               Return dsc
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
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' 0 and -0 both compare equal to 0 as Single, so either one hides the
                           ' field on Create.
                           If Term2InvoiceLineID_SiblingDiscountValue = 0 Then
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
#Region "Term2InvoiceLineID_SiblingDiscount"
	
   ''' <summary>
   ''' SiblingDiscount is a Decimal shown as currency, unlike the plain-number SiblingDiscountValue
   ''' above.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
   Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount As Decimal
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Decimal = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", formatted) Then
               Else
                   ' Formatted as currency, for example 3.2 as £3.20 under en-GB.
                   formatted = String.Format("{0:c}", Term2InvoiceLineID_SiblingDiscount)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
               End If
               Return dsc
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
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Only an exact 0 sibling discount hides on Create.
                           If Term2InvoiceLineID_SiblingDiscount = 0 Then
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
#Region "Term2InvoiceLineID_MultiDiscountType"
	
   <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
   Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType As String
       Get
           If Bootstrapper.IsDesignMode Then
               ' The design sample is placeholder text rather than a code. It is non-empty, so
               ' the field shows on Create in the designer.
               Dim value As String = "(MultiDiscountType Value)"

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountType", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
               End If
               Return dsc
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
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' As with the sibling type, Nothing and "" both count as empty here.
                           If Term2InvoiceLineID_MultiDiscountType = "" Then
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
#Region "Term2InvoiceLineID_MultiDiscountValue"
	
   ''' <summary>
   ''' Mirrors SiblingDiscountValue: a Single shown as a plain number, not as currency.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
   Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue As Single
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Single = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscountValue", formatted) Then
               Else
                   ' No currency formatting is applied, so 7.5 shows as 7.5.
                   formatted = String.Format("{0}", Term2InvoiceLineID_MultiDiscountValue)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountValue", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
               End If
               Return dsc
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
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Only an exact 0 hides on Create. Any other Single, including a small
                           ' fraction such as 0.01, shows.
                           If Term2InvoiceLineID_MultiDiscountValue = 0 Then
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
#Region "Term2InvoiceLineID_MultiDiscount"
	
   ''' <summary>
   ''' The multi-enrolment discount amount, held as a Decimal like the other money fields.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
   Public ReadOnly Property Term2InvoiceLineID_MultiDiscount As Decimal
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Decimal = 1

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", formatted) Then
               Else
                   ' Formatted as currency under the current culture, matching the other amount
                   ' fields.
                   formatted = String.Format("{0:c}", Term2InvoiceLineID_MultiDiscount)
               End If
               Return formatted
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label As String
           Get
               Dim dsc As String = ""
               If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", dsc) Then
               Else
                   dsc = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
               End If
               Return dsc
           End Get
       End Property
	#End Region
	#End Region
	#End Region
End Class
