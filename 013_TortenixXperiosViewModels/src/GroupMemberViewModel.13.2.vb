' These properties expose fields of the invoice line found through
' Term6InvoiceLineID_DLInvoiceLineLK so that views can bind to them. Each value getter repeats
' that lookup on every read, returns a fixed placeholder in design mode, and returns 0 or Nothing
' when no line is found. The matching _Label, _Formatted and _Visible properties first ask user
' code (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility). If user code gives no
' answer, they fall back to a language string, plain interpolation, or a rule based on ViewMode
' and whether the value is empty or zero.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core


Partial Public Class GroupMemberViewModel

 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Label As String
  Get
   Dim tmpValue As String = ""
   ' When UserGetLabelDsc returns True, the label is whatever it left in tmpValue; otherwise the
   ' language lookup supplies it, with the English text as the default.
   If UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountType", tmpValue) = False Then
    tmpValue = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
   End If
   Return tmpValue
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Visible As Boolean
  Get
   ' An explicit Hide or Show from user code always wins. Only Notspecified falls through to the
   ' default rule below.
   Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
     Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
     Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
     ' Any view mode other than Normal shows the field even when it is empty. Normal mode shows it
     ' only when it has a value.
     If ViewMode <> ViewModeEnum.Normal Then
      Return True
     Else
      ' In VB a Nothing string equals "", so a missing invoice line also hides the field here.
      If Term6InvoiceLineID_SiblingDiscountType = "" Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  ' This is reached only for a CheckVisibilityEnum value not handled above, which then counts as
  ' hidden.
  Return False
  End Get
 End Property


 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
  Get
   ' Unlike the value fields, this one ignores ViewMode and its content, so Notspecified always
   ' shows it.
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
   ' This uses the same rule as the percentage field: shown unless user code hides it.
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
   ' The designer has no invoice line to look up, so it gets a non-zero placeholder.
   If Bootstrapper.IsDesignMode Then
    Return 1 ''This is just set to Default 1 for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' When no invoice line is found, the result is 0, the same as a real zero discount. The
   ' _Visible rule cannot tell the two apart.
   If V0 Is Nothing Then Return 0
   Return V0.SiblingDiscountValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountValue", tmpValue) = False Then
    ' With no user formatting, this uses the default Single text for the current culture, so 2.5
    ' becomes "2.5".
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
     ' This uses the same default rule as the type field, but emptiness here means a value of
     ' exactly 0.
     If ViewMode <> ViewModeEnum.Normal Then
      Return True
     Else
      ' For example, a value of 0 in Normal mode hides the field, while 0.5 shows it.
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






 ''' <summary>
 ''' MaxLength:=1 limits the editor for this column to one character.
 ''' </summary>
 <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType As String
  Get
   If Bootstrapper.IsDesignMode Then
    Return "(MultiDiscountType Value)" ''This is just set to a Default Value for the Designer as it needs a value to create a View
   End If
   Dim V0 As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK()
   ' This returns Nothing rather than "", so the Formatted and Visible logic must tolerate a null
   ' string.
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
     ' Outside Normal mode the field is shown regardless of content.
     If ViewMode <> ViewModeEnum.Normal Then
      Return True
     Else
      ' A Nothing result from a missing line compares equal to "" and hides the field in Normal
      ' mode.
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
   ' A missing invoice line reads as 0, which the _Visible rule treats as empty.
   If V0 Is Nothing Then Return 0
   Return V0.MultiDiscountValue
  End Get
 End Property

 Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Formatted As String
  Get
   Dim tmpValue As String = ""
   If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscountValue", tmpValue) = False Then
    ' The default formatting has no format specifier, so output follows the culture's general
    ' number format.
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
     If ViewMode <> ViewModeEnum.Normal Then
      Return True
     Else
      ' In Normal mode, a multi discount of exactly 0 hides the field.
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
















 <VSEditor("tblDLInvoiceLine", "UnitCharge")>
 Public ReadOnly Property Term6InvoiceLineID_UnitCharge As Decimal
  Get
   ' The Decimal placeholder 1 gives the designer a non-zero value to render.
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
    ' The "c" specifier formats as currency in the current culture, so 12.5 under en-US becomes
    ' "$12.50".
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
     ' Non-Normal view modes always show the unit charge.
     If ViewMode <> ViewModeEnum.Normal Then
      Return True
     Else
      ' A zero unit charge, including one caused by a missing invoice line, hides the field in
      ' Normal mode.
      If Term6InvoiceLineID_UnitCharge = 0 Then
       Return False
      Else
       Return True
      End If
     End If
  End Select
  ' This is the fallback for any unhandled visibility value, which hides the field.
  Return False
  End Get
 End Property


































End Class
