' Exposes the Term 2 invoice line's sibling and multi discount fields to the view as read-only
' properties of GroupMemberViewModel. Each field has a raw value property that reads from
' Term2InvoiceLineID_DLInvoiceLineLK, with fixed sample values when Bootstrapper.IsDesignMode is
' set. Companion _Formatted, _Label and _Visible properties all derive from that raw value. Each
' companion first gives a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) the chance to decide, keyed by the property name as a string, and falls
' back to built-in behaviour only when the hook does not.
Imports Tortenix.Xperios.DataProxy.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Query

Partial Public Class GroupMemberViewModel
	#Region "Invoice / Subsidy"
	#Region "Term 2"
#Region "Term2InvoiceLineID_SubsidyTransLineID"
	
	#End Region
#Region "Term2InvoiceLineID_Bursary1"
	
	#End Region
#Region "Term2InvoiceLineID_Bursary2"
	
	#End Region
#Region "Term2InvoiceLineID_Bursary1Amt"
	
	#End Region
#Region "Term2InvoiceLineID_Bursary2Amt"
	
	#End Region
#Region "Term2InvoiceLineID_Remission"
	
	#End Region
#Region "Term2InvoiceLineID_RemissionAmt"
	
	#End Region
#Region "Term2InvoiceLineID_DiscountCodeID"
	
	#End Region
#Region "Term2InvoiceLineID_DiscountCodeAmt"
	
	#End Region
#Region "Term2InvoiceLineID_DiscountDsc"
	
	#End Region
#Region "Term2InvoiceLineID_SiblingDiscountType"
	
   ''' <summary>
   ''' MaxLength:=1 matches the single-character codes decoded by the _Formatted property below.
   ''' When the lookup line is Nothing, the ?. operator makes this property return Nothing.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
   Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType As String
       Get
           ' In design mode "P" is returned so the designer shows a realistic value, which
           ' _Formatted turns into "Percentage".
           If Bootstrapper.IsDesignMode Then
               Dim value As String = "P"

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
           End If
       End Get
   End Property
       ''' <summary>
       ''' This string matches the key the user hook expects, so renaming the property without
       ''' updating the literal would silently bypass any user override.
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Formatted As String
           Get
               Dim formatted As String = ""
               ' When the hook returns True, the built-in mapping is skipped and formatted is
               ' returned as the hook left it.
               If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountType", formatted) Then
               Else
               ' Only the upper-case codes are mapped, so "P" gives "Percentage" and "V" gives
               ' "Value". Lower-case codes, Nothing and any other value fall to Case Else and
               ' display as an empty string.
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
               ' A True result from the hook keeps its description and skips the language lookup.
               If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountType", dsc) Then
               Else
                   ' The first argument is the language key and the second is the English fallback
                   ' text, so the label follows the active language when a translation exists.
                   dsc = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
               End If
               Return dsc
           End Get
       End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Visible As Boolean
           Get
               ' A Hide or Show answer from the user code overrides everything else. Only
               ' Notspecified falls through to the default rule.
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' When creating a record, an empty field is hidden to avoid showing blank
                       ' discount data. In any other view mode the field is always shown.
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' VB string equality treats Nothing as equal to "", so a missing
                           ' invoice line also hides the field here.
                           If Term2InvoiceLineID_SiblingDiscountType = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   ' Any other enum value hides the field.
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       ''' <summary>
       ''' Controls the visibility of the Percentage choice separately from the field itself, so
       ''' user code can hide one option while keeping the other.
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Percentage")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Unlike the main field, there is no create-mode or empty-value check here.
                       ' Notspecified simply shows the option.
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       ''' <summary>
       ''' Mirrors the Percentage option, using its own hook key ending in "_Value".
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
	#End Region
#Region "Term2InvoiceLineID_SiblingDiscountValue"
	
   <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
   Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue As Single
       Get
           If Bootstrapper.IsDesignMode Then
               ' A non-zero design value keeps the field visible in create mode while in the
               ' designer, because the create-mode rule hides 0.
               Dim value As Single = 1

               Return value
           Else
               ' If the lookup line is Nothing, ?. yields Nothing and If substitutes 0.0F. This
               ' means "no invoice line" and "a zero discount" cannot be told apart by callers.
               Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0.0F)
           End If
       End Get
   End Property
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountValue", formatted) Then
               Else
                   ' The Single is formatted with the current culture, so 12.5 shows as "12.5" or
                   ' "12,5" depending on the locale. No rounding or unit is added.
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
       ''' <summary>
       ''' Follows the same rule as the sibling discount type, but treats 0 as empty instead of "".
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountValue")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' This also catches the 0.0F substituted for a missing invoice line, so
                           ' a create screen without a line hides the value.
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
	
	#End Region
#Region "Term2InvoiceLineID_MultiDiscountType"
	
   ''' <summary>
   ''' MultiDiscountType has no _Formatted property, so its code is never mapped to text the way
   ''' SiblingDiscountType is.
   ''' </summary>
   <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
   Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType As String
       Get
           If Bootstrapper.IsDesignMode Then
               ' This is a placeholder string returned only when Bootstrapper.IsDesignMode is set.
               Dim value As String = "(MultiDiscountType Value)"

               Return value
           Else
               Return Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
           End If
       End Get
   End Property
       ''' <summary>
       ''' The language key "MultiDiscountType" carries no Term2 prefix, so the same translation is
       ''' shared wherever that key is used.
       ''' </summary>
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
       ''' <summary>
       ''' Uses the same create-mode rule as the sibling discount type. An empty or Nothing code
       ''' hides the field on create, while every other view mode shows it.
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountType")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                           ' Nothing compares equal to "" in VB, so a missing lookup line is
                           ' treated as empty.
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
	
   <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
   Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue As Single
       Get
           If Bootstrapper.IsDesignMode Then
               Dim value As Single = 1

               Return value
           Else
               ' Falls back to 0.0F when the lookup line is Nothing, exactly as
               ' SiblingDiscountValue does.
               Return If(Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0.0F)
           End If
       End Get
   End Property
       ''' <summary>
       ''' Uses the same culture-dependent "{0}" formatting as SiblingDiscountValue, unless the user
       ''' hook supplies its own text.
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Formatted As String
           Get
               Dim formatted As String = ""
               If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscountValue", formatted) Then
               Else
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
       ''' <summary>
       ''' On create, a value of 0, including the 0.0F fallback, hides the field. For example, a
       ''' MultiDiscountValue of 5 stays visible.
       ''' </summary>
       Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountValue")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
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
	
	#End Region
	#End Region
	#End Region
End Class
