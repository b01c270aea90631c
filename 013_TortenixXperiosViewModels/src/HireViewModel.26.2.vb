' Exposes the fields of the lookup held in Term5InvoiceLineID_DLInvoiceLineLK as read-only
' properties on HireViewModel, and gives every field a _Label and a _Visible companion. The
' Decimal amounts and the sibling discount type also get a _Formatted companion. Each companion
' first asks an override hook: UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility.
' It uses its own default only when the hook declines or answers Standard. The companions hold no
' state of their own. They read the value property again on every call, so they always reflect the
' current lookup and design-mode status.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

  Inherits PupilActivityViewModel

  ''' <summary>
  ''' The VSEditor attribute pairs the property with the tblDLInvoiceLine table and Cost column.
  ''' Every value property below follows the same pattern: a design-mode shortcut, then a
  ''' null-conditional read from the lookup.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Cost")>
  Public ReadOnly Property Term5InvoiceLineID_Cost As Decimal
    Get
      ' In design mode the value 1 is returned without touching the lookup. Being non-zero, it
      ' keeps the Standard visibility rule from hiding the field, so it can still be laid out.
      If Bootstrapper.IsDesignMode Then Return 1
      ' The null-conditional operator means a missing lookup is not dereferenced. The expression
      ' yields Nothing before it is converted to the Decimal return type.
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Cost
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Cost_Formatted As String
    Get
      Dim s As String = ""
      ' A False from the hook leaves s untouched, so s falls back to the "c" currency format of
      ' the current culture. For example, 12.5 becomes "£12.50" under en-GB. A True return keeps
      ' whatever text the hook wrote into s.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_Cost), s) Then s = String.Format("{0:c}", Term5InvoiceLineID_Cost)
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Cost_Label As String
    Get
      Dim s As String = ""
      ' The field name is the language key, and the English text is passed alongside it. The hook
      ' can replace the label per field before any language lookup runs.
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Cost), s) Then s = XperiosLanguage.GetLanguageString("Cost", "Cost")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Cost_Visible As Boolean
    Get
      ' Visibility is decided in three layers. The hook's Hidden or Visible answer is final, while
      ' Standard defers to the built-in rule below. NameOf ties the hook key to the property name,
      ' so a rename keeps the key in step.
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Cost))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' The empty-value rule applies only in View mode. In any other view mode the field stays
          ' visible even when it holds zero.
          If Me.ViewMode = ViewModeEnum.View Then
            ' A cost of exactly zero counts as empty here. A real zero cost is therefore hidden in
            ' View mode unless the hook returns Visible.
            If Term5InvoiceLineID_Cost = 0 Then Return False
          End If
          Return True
        ' Any enum value outside the three handled cases hides the field, so a new visibility
        ' value defaults to hidden until it is handled here.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Subsidy is a nullable Guid, so "empty" for visibility means Nothing rather than zero. A
  ''' missing lookup also yields Nothing through the null-conditional read.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Subsidy")>
  Public ReadOnly Property Term5InvoiceLineID_Subsidy As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Unlike the Decimal properties, the Guid? return type can carry the Nothing from a missing
      ' lookup straight through.
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Subsidy
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Subsidy_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Subsidy), s) Then s = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Subsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Subsidy))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode the field is hidden when the Guid? is Nothing, whether the row has no
            ' subsidy or the lookup itself is absent.
            If Term5InvoiceLineID_Subsidy Is Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' SubsidyAmt follows the Cost pattern: it returns 1 in design mode, has currency formatting, and
  ''' is hidden at zero in View mode.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
  Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Formatted As String
    Get
      Dim s As String = ""
      ' The amount is formatted with the current culture's currency symbol and decimal places
      ' unless the hook supplies the text.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_SubsidyAmt), s) Then s = String.Format("{0:c}", Term5InvoiceLineID_SubsidyAmt)
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_SubsidyAmt), s) Then s = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_SubsidyAmt))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' A zero subsidy amount is hidden in View mode even when the Subsidy Guid beside it is
            ' set. Each of the two fields is judged on its own value.
            If Term5InvoiceLineID_SubsidyAmt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The transaction line ID has no _Formatted companion, so a binding shows the raw Guid? value.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
  Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_SubsidyTransLineID), s) Then s = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_SubsidyTransLineID))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' The field shows in View mode only when a linked transaction line exists.
            If Term5InvoiceLineID_SubsidyTransLineID Is Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Bursary1 and Bursary2 are separate Guid? fields, each with its own Amt field. Each of the four
  ''' is shown or hidden independently.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Bursary1")>
  Public ReadOnly Property Term5InvoiceLineID_Bursary1 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary1_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Bursary1), s) Then s = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Bursary1))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode Bursary1 is hidden when it is Nothing, whatever Bursary1Amt holds.
            If Term5InvoiceLineID_Bursary1 Is Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "Bursary2")>
  Public ReadOnly Property Term5InvoiceLineID_Bursary2 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The same null-conditional read applies, so a missing lookup gives Nothing.
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary2_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Bursary2), s) Then s = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Bursary2))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            If Term5InvoiceLineID_Bursary2 Is Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The amount for the first bursary is a Decimal and follows the Cost rules for design mode,
  ''' formatting and zero visibility.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
  Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Formatted As String
    Get
      Dim s As String = ""
      ' The amount is formatted as currency under the current culture unless the hook returns
      ' text.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_Bursary1Amt), s) Then s = String.Format("{0:c}", Term5InvoiceLineID_Bursary1Amt)
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Label As String
    Get
      Dim s As String = ""
      ' The English fallback is passed exactly as written, "Bursary 1Amt", and is shown whenever
      ' the language lookup returns it.
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Bursary1Amt), s) Then s = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Bursary1Amt))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' A zero amount hides this row in View mode.
            If Term5InvoiceLineID_Bursary1Amt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
  Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Formatted As String
    Get
      Dim s As String = ""
      ' The second bursary amount is formatted under the same culture currency rule as the first.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_Bursary2Amt), s) Then s = String.Format("{0:c}", Term5InvoiceLineID_Bursary2Amt)
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Bursary2Amt), s) Then s = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Bursary2Amt))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' A zero amount hides this row in View mode.
            If Term5InvoiceLineID_Bursary2Amt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Remission pairs a Guid? with the RemissionAmt Decimal below, the same way Subsidy and
  ''' SubsidyAmt are paired.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Remission")>
  Public ReadOnly Property Term5InvoiceLineID_Remission As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Term5InvoiceLineID_DLInvoiceLineLK?.Remission
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Remission_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_Remission), s) Then s = XperiosLanguage.GetLanguageString("Remission", "Remission")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_Remission_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_Remission))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' The field is hidden in View mode when Remission is Nothing.
            If Term5InvoiceLineID_Remission Is Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
  Public ReadOnly Property Term5InvoiceLineID_RemissionAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return Term5InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Formatted As String
    Get
      Dim s As String = ""
      ' The remission amount gets currency formatting under the current culture as its fallback.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_RemissionAmt), s) Then s = String.Format("{0:c}", Term5InvoiceLineID_RemissionAmt)
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_RemissionAmt), s) Then s = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_RemissionAmt))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' A zero remission amount is hidden in View mode, even when the Remission Guid is set.
            If Term5InvoiceLineID_RemissionAmt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' DiscountCodeID is a Guid? and pairs with DiscountCodeAmt and the DiscountDsc text below.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_DiscountCodeID), s) Then s = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_DiscountCodeID))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' The field is hidden in View mode when no discount code is set.
            If Term5InvoiceLineID_DiscountCodeID Is Nothing Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' The amount is read through the null-conditional operator like the other Decimal fields.
      Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
    Get
      Dim s As String = ""
      ' The amount gets currency formatting under the current culture unless the hook overrides
      ' it.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_DiscountCodeAmt), s) Then s = String.Format("{0:c}", Term5InvoiceLineID_DiscountCodeAmt)
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_DiscountCodeAmt), s) Then s = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_DiscountCodeAmt))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' A zero discount amount is hidden in View mode.
            If Term5InvoiceLineID_DiscountCodeAmt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 255 is declared on the attribute only. The read-only getter itself neither checks
  ''' nor trims the length.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
  Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
    Get
      ' Design mode returns fixed sample text. Being non-empty, it keeps the field visible under
      ' the Standard rule.
      If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
      Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_DiscountDsc), s) Then s = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_DiscountDsc))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' VB string equality treats Nothing as equal to "", so a missing lookup and an empty
            ' description both hide the field in View mode.
            If Term5InvoiceLineID_DiscountDsc = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The single-character type code is stored raw and turned into display text by the _Formatted
  ''' property below.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then Return "P"
      Return Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Formatted As String
    Get
      Dim s As String = ""
      ' The hook can supply its own text. Only when it declines are the built-in code names used.
      If Not UserGetFormattedValue(NameOf(Term5InvoiceLineID_SiblingDiscountType), s) Then
        ' This Nothing check returns "" before the Select Case runs. Nothing comes from either a
        ' missing lookup or an unset column.
        If Term5InvoiceLineID_SiblingDiscountType Is Nothing Then
          s = ""
        Else
          ' The code is matched against the two literal codes. For example, "P" gives "Percentage"
          ' and "V" gives "Value".
          Select Case Term5InvoiceLineID_SiblingDiscountType
            Case "P" : s = "Percentage"
            Case "V" : s = "Value"
            ' Any other code yields empty text rather than the raw code, so an unknown value shows
            ' blank.
            Case Else : s = ""
          End Select
        End If
      End If
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(Term5InvoiceLineID_SiblingDiscountType), s) Then s = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      Return s
    End Get
  End Property
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_SiblingDiscountType))
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If Me.ViewMode = ViewModeEnum.View Then
            ' Nothing and "" both compare equal to "" in VB, so an unset type is hidden in View
            ' mode.
            If Term5InvoiceLineID_SiblingDiscountType = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' This property has no backing value property, so it depends solely on the hook. The same holds
  ''' for the _Value_Visible property below.
  ''' </summary>
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
    Get
      ' A literal key is used because no property with this exact name exists for NameOf to refer
      ' to.
      Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Percentage")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' There is no empty-value rule here: Standard always shows the item, in every view mode.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' This mirrors the Percentage property above but uses its own hook key, so the two can be hidden
  ''' separately.
  ''' </summary>
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Value")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' Standard shows the item regardless of the current SiblingDiscountType value.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
