' Exposes, as read-only view-model properties, money, discount and subsidy fields taken from the
' hire record returned by TransferedFrom_HireLK, so a screen can show them beside the current
' hire. Each field has a value getter plus companions: a Label, a Formatted string for the numeric
' amounts, and, for most fields, a Visible flag. Formatted and Visible read the value getter, not
' the linked record, so they all agree on one value. The value getters return fixed sample data in
' design mode, and 0 or Nothing when no linked hire exists. Label, Formatted and Visible first
' offer the field name to a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and apply their built-in rule only when the hook declines.
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel


  '/* @Property Not Stored */
  <VSEditor("tblHire", "Bursary1Amt")>
  Public ReadOnly Property TransferedFrom_Bursary1Amt As Decimal
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return 1

      ' The linked hire is read once into a local, so the null test and the field read below act
      ' on the same object.
      Dim lk = TransferedFrom_HireLK
      ' With no linked hire the amount is 0. Formatted then shows a zero currency amount, and the
      ' conditional View-mode check in Visible hides the field.
      If lk Is Nothing Then Return 0

      Return lk.Bursary1Amt
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted As String
    Get
      ' If UserGetFormattedValue returns True, whatever result holds at that point is returned
      ' unchanged. Only a False return replaces it with the default currency text.
      Dim result As String = ""
      If UserGetFormattedValue("TransferedFrom_Bursary1Amt", result) = False Then
        ' The c specifier uses the current culture's currency pattern, so 1250.5 becomes
        ' "$1,250.50" under en-US, and a missing link gives "$0.00".
        result = $"{TransferedFrom_Bursary1Amt:c}"
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Bursary1Amt_Label As String
    Get
      Dim result As String = ""
      ' The hook is keyed by the full property name, but the fallback language lookup is keyed by
      ' the bare column name "Bursary1Amt". The literal is the default text when no translation
      ' exists.
      If UserGetLabelDsc("TransferedFrom_Bursary1Amt", result) = False Then
        result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible As Boolean
    Get
      ' Hidden and Visible from the hook are final. Conditional defers to the value test below,
      ' and any other result hides the field.
      Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          ' Only View mode applies the emptiness test. In any other mode a Conditional field
          ' always shows, so a zero amount can still be seen there.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Example: in View mode, a linked hire with Bursary1Amt 0, or no linked hire at all,
            ' returns False; 25.00 returns True.
            If TransferedFrom_Bursary1Amt = 0 Then Return False
            Return True
          Else
            Return True
          End If
        ' An unrecognised hook result hides the field rather than showing it.
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "Bursary2Amt")>
  Public ReadOnly Property TransferedFrom_Bursary2Amt As Decimal
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return 1

      ' Reads the same linked hire as the first bursary, so both bursaries come from one record or
      ' are both 0.
      Dim lk = TransferedFrom_HireLK
      If lk Is Nothing Then Return 0

      Return lk.Bursary2Amt
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("TransferedFrom_Bursary2Amt", result) = False Then
        ' Both bursary amounts share the c format, so they line up as currency in the same
        ' culture.
        result = $"{TransferedFrom_Bursary2Amt:c}"
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Bursary2Amt_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_Bursary2Amt", result) = False Then
        ' Hook key and language key differ in the same way as for the first bursary:
        ' "TransferedFrom_Bursary2Amt" versus "Bursary2Amt".
        result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A negative amount counts as non-zero and stays visible; only exactly 0 hides.
            If TransferedFrom_Bursary2Amt = 0 Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "Subsidy")>
  Public ReadOnly Property TransferedFrom_Subsidy As Guid?
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim lk = TransferedFrom_HireLK
      ' Returning Nothing leaves the nullable Guid without a value, which is what the visibility
      ' test below checks.
      If lk Is Nothing Then Return Nothing

      Return lk.Subsidy
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Subsidy_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_Subsidy", result) = False Then
        ' Subsidy has a label but no Formatted companion, so a view shows the raw Guid or a lookup
        ' of it.
        result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Subsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' With no linked hire HasValue is False, so the field is hidden in View mode.
            If TransferedFrom_Subsidy.HasValue = False Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "SubsidyAmt")>
  Public ReadOnly Property TransferedFrom_SubsidyAmt As Decimal
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return 1

      ' Kept separate from TransferedFrom_Subsidy: that returns a Guid reference, while this
      ' returns the amount as a Decimal.
      Dim lk = TransferedFrom_HireLK
      If lk Is Nothing Then Return 0

      Return lk.SubsidyAmt
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SubsidyAmt_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("TransferedFrom_SubsidyAmt", result) = False Then
        ' Formatted the same way as the bursary amounts; for example, 100 gives "$100.00" under
        ' en-US.
        result = $"{TransferedFrom_SubsidyAmt:c}"
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SubsidyAmt_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_SubsidyAmt", result) = False Then
        result = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SubsidyAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A linked hire whose subsidy amount is 0 is hidden in View mode even when
            ' TransferedFrom_Subsidy has a value, since each field is tested on its own.
            If TransferedFrom_SubsidyAmt = 0 Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
  Public ReadOnly Property TransferedFrom_DiscountDsc As String
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"

      Dim lk = TransferedFrom_HireLK
      ' Returns Nothing rather than an empty string when no linked hire exists.
      If lk Is Nothing Then Return Nothing

      Return lk.DiscountDsc
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_DiscountDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_DiscountDsc", result) = False Then
        ' The language key is "DiscountDsc", but the default text "Discount" matches the Discount
        ' amount's default, so both labels read "Discount" unless the language table gives them
        ' different text.
        result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_DiscountDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_DiscountDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string = treats Nothing and "" as equal, so both a missing link and a blank
            ' description hide the field in View mode.
            If TransferedFrom_DiscountDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "Discount")>
  Public ReadOnly Property TransferedFrom_Discount As Decimal
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return 1

      Dim lk = TransferedFrom_HireLK
      ' Returns 0 with no link, which the conditional View-mode check treats like a stored zero
      ' discount.
      If lk Is Nothing Then Return 0

      Return lk.Discount
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Discount_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("TransferedFrom_Discount", result) = False Then
        ' The discount is formatted as currency, so it reads as an amount, not a percentage.
        result = $"{TransferedFrom_Discount:c}"
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Discount_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_Discount", result) = False Then
        result = XperiosLanguage.GetLanguageString("Discount", "Discount")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_Discount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero discount is hidden in View mode; any other mode shows it.
            If TransferedFrom_Discount = 0 Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)>
  Public ReadOnly Property TransferedFrom_SiblingDiscountType As String
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"

      Dim lk = TransferedFrom_HireLK
      ' The editor attribute limits this column to one character, but the getter passes through
      ' whatever the linked record holds.
      If lk Is Nothing Then Return Nothing

      Return lk.SiblingDiscountType
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SiblingDiscountType_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_SiblingDiscountType", result) = False Then
        result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SiblingDiscountType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ProcessConditional
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Uses the same Nothing-equals-empty comparison as TransferedFrom_DiscountDsc, so a
            ' missing link hides it in View mode.
            If TransferedFrom_SiblingDiscountType = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  '/* @Property Not Stored */
  <VSEditor("tblHire", "SiblingDiscountValue")>
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue As Single
    Get
      '/* Zero the value out if we dont have a hire... they are unlinked records we can find! */
      If Bootstrapper.IsDesignMode Then Return 1

      ' This field is a Single, unlike the Decimal amounts above, and 0 is returned with no link.
      Dim lk = TransferedFrom_HireLK
      If lk Is Nothing Then Return 0

      Return lk.SiblingDiscountValue
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("TransferedFrom_SiblingDiscountValue", result) = False Then
        ' No format specifier is given, so the Single's default culture-aware text is used: 0.15
        ' gives "0.15" and 10 gives "10", without a currency symbol.
        result = $"{TransferedFrom_SiblingDiscountValue}"
      End If
      Return result
    End Get
  End Property

  '/* @Property Not Stored */
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("TransferedFrom_SiblingDiscountValue", result) = False Then
        ' Falls back to the language string keyed by the bare column name, with the spaced literal
        ' as default text.
        result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      End If
      Return result
    End Get
  End Property

























End Class
