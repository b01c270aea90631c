' Exposes read-only view-model properties for the invoice line reached through
' SubsidyTransLineID_DLInvoiceLineLK, grouped by column. Most groups have a raw value plus
' _Formatted, _Label and _Visible companions. Each raw getter returns a fixed placeholder when
' Bootstrapper.IsDesignMode is set; otherwise it reads the lookup and falls back to a default when
' the lookup is Nothing. Each companion first calls a user-code hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility), passing the property's own name as the key. Only
' when the hook gives no answer does it fall back to currency formatting, a language-string lookup
' or a built-in visibility rule. In the flat view mode several visibility rules re-read the raw
' value, so a zero, empty or absent value hides the field there.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceLineViewModel
  Inherits ContactLedgerViewModel

  ''' <summary>
  ''' MultiDiscount column read through the linked invoice-line lookup; the attribute carries the
  ''' table and column names as its arguments.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
  Public ReadOnly Property SubsidyTransLineID_MultiDiscount As Decimal
    Get
      ' In design mode the lookup is never touched and 1 is returned, so the flat-view visibility
      ' test below sees a non-zero value and keeps the field shown.
      If Bootstrapper.IsDesignMode = True Then Return 1
      ' A missing lookup yields 0 rather than an error, so a line with no linked invoice line
      ' reads as zero and, in flat view, hides the field.
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, 0, SubsidyTransLineID_DLInvoiceLineLK.MultiDiscount)
    End Get
  End Property

  ''' <summary>
  ''' Display text for MultiDiscount: a user-code override wins, otherwise the value is formatted as
  ''' currency.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Formatted As String
    Get
      Dim formatString As String = ""
      ' A False result from the hook means no override, and the "c" format applies the current
      ' culture's currency pattern, e.g. 12.5 becomes £12.50 under an English-UK culture.
      ' Otherwise whatever the hook left in formatString is returned, even an empty string.
      If UserGetFormattedValue("SubsidyTransLineID_MultiDiscount", formatString) = False Then Return String.Format("{0:c}", SubsidyTransLineID_MultiDiscount)
      Return formatString
    End Get
  End Property
  ''' <summary>
  ''' Caption for the MultiDiscount field; a user-supplied label takes priority over the localized
  ''' one.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Label As String
    Get
      Dim lblDsc As String = ""
      ' A True result means the user layer supplied the caption in lblDsc, which is returned as
      ' is.
      If UserGetLabelDsc("SubsidyTransLineID_MultiDiscount", lblDsc) = False Then
        ' GetLanguageString receives a resource key and a default text; the default here is the
        ' spaced form of the key.
        lblDsc = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
      End If
      Return lblDsc
    End Get
  End Property
  ''' <summary>
  ''' Decides whether the MultiDiscount field is shown by combining the user-code verdict with the
  ''' view mode.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_MultiDiscount_Visible As Boolean
    Get
      ' The user-code verdict is consulted first, so an explicit Show or Hide overrides the
      ' flat-view value test below.
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_MultiDiscount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' With no user verdict, only the flat view mode applies a value test; every other view
        ' mode shows the field.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' Flat view hides a zero amount, whether it comes from a missing lookup or a stored 0,
            ' while values such as 0.01 or -5 keep the field shown.
            If SubsidyTransLineID_MultiDiscount = 0 Then Return False
            Return True
          End If
          Return True
      End Select
      ' Reached only for an enum value that none of the three cases matches, which hides the
      ' field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The Discount, DeliveryCharge, GoodsValue and VATValue groups repeat the MultiDiscount pattern
  ''' with their own column and key strings.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Discount")>
  Public ReadOnly Property SubsidyTransLineID_Discount As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      ' Like the other amount getters, this falls back to 0 when the invoice-line lookup is
      ' Nothing.
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, 0, SubsidyTransLineID_DLInvoiceLineLK.Discount)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_Discount_Formatted As String
    Get
      Dim formatString As String = ""
      ' The key passed to the hook is this property's own name, the same key the label and
      ' visibility hooks for this field use.
      If UserGetFormattedValue("SubsidyTransLineID_Discount", formatString) = False Then Return String.Format("{0:c}", SubsidyTransLineID_Discount)
      Return formatString
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_Discount_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_Discount", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_Discount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' A zero discount is hidden in flat view; a negative discount such as -3 is non-zero
            ' and stays visible.
            If SubsidyTransLineID_Discount = 0 Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Delivery charge amount of the linked line; design mode returns 1 and a missing lookup returns
  ''' 0.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
  Public ReadOnly Property SubsidyTransLineID_DeliveryCharge As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, 0, SubsidyTransLineID_DLInvoiceLineLK.DeliveryCharge)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Formatted As String
    Get
      Dim formatString As String = ""
      If UserGetFormattedValue("SubsidyTransLineID_DeliveryCharge", formatString) = False Then Return String.Format("{0:c}", SubsidyTransLineID_DeliveryCharge)
      Return formatString
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_DeliveryCharge", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_DeliveryCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_DeliveryCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' Trace: a line whose delivery charge is 0, in flat view with no user verdict, returns
            ' False here; the same line in any other view mode returns True at the next branch.
            If SubsidyTransLineID_DeliveryCharge = 0 Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Goods value of the linked line. Like every property in this class part, it is read-only and
  ''' has no setter.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "GoodsValue")>
  Public ReadOnly Property SubsidyTransLineID_GoodsValue As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, 0, SubsidyTransLineID_DLInvoiceLineLK.GoodsValue)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_GoodsValue_Formatted As String
    Get
      Dim formatString As String = ""
      If UserGetFormattedValue("SubsidyTransLineID_GoodsValue", formatString) = False Then Return String.Format("{0:c}", SubsidyTransLineID_GoodsValue)
      Return formatString
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_GoodsValue_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_GoodsValue", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' A goods value of 0 is hidden only in flat view; in other view modes it shows as a
            ' formatted zero amount.
            If SubsidyTransLineID_GoodsValue = 0 Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' VAT amount of the linked line, with the same design-mode and missing-lookup defaults as the
  ''' other amounts.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "VATValue")>
  Public ReadOnly Property SubsidyTransLineID_VATValue As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, 0, SubsidyTransLineID_DLInvoiceLineLK.VATValue)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_VATValue_Formatted As String
    Get
      Dim formatString As String = ""
      If UserGetFormattedValue("SubsidyTransLineID_VATValue", formatString) = False Then Return String.Format("{0:c}", SubsidyTransLineID_VATValue)
      Return formatString
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_VATValue_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_VATValue", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            If SubsidyTransLineID_VATValue = 0 Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Free-text narrative. The attribute's MaxLength of 255 is metadata only, since this getter
  ''' neither checks nor trims the length.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
  Public ReadOnly Property SubsidyTransLineID_Narrative As String
    Get
      ' Design mode shows a fixed sample text instead of reading the lookup.
      If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
      ' A missing lookup gives Nothing rather than an empty string, so callers that concatenate or
      ' measure the result must allow for Nothing.
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.Narrative)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_Narrative_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_Narrative", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_Narrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' In Visual Basic a string equality test treats Nothing as equal to "", so both a
            ' missing lookup and an empty narrative hide the field in flat view.
            If SubsidyTransLineID_Narrative = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Ledger code of the linked line as a non-nullable Guid.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "LedgerCode")>
  Public ReadOnly Property SubsidyTransLineID_LedgerCode As Guid
    Get
      ' Design mode returns a fixed Guid parsed from a literal instead of reading the lookup.
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Because the property type is a non-nullable Guid, the Nothing branch converts to Guid's
      ' default value. A missing lookup therefore cannot be told apart from a stored default by
      ' reading this property.
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.LedgerCode)
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_LedgerCode_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_LedgerCode", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return lblDsc
    End Get
  End Property
  ''' <summary>
  ''' Unlike the amount fields, the ledger code has no flat-view value test: without a user verdict
  ''' it is shown in every view mode.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Service type of the linked line, with the same design-mode and missing-lookup defaults as
  ''' LedgerCode.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "ServiceType")>
  Public ReadOnly Property SubsidyTransLineID_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.ServiceType)
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_ServiceType_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_ServiceType", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return lblDsc
    End Get
  End Property
  ''' <summary>
  ''' Shown unless the user-code hook hides it or returns a value outside the three handled cases.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Numeric source-type code of the linked line; the _Formatted property turns it into a name.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SourceType")>
  Public ReadOnly Property SubsidyTransLineID_SourceType As Byte
    Get
      ' Design mode returns 0, which the formatted property renders as "Manual".
      If Bootstrapper.IsDesignMode = True Then Return 0
      ' Nothing converts to Byte 0 here, so a line with no lookup also reads as source type 0 and
      ' formats as "Manual", the same as a real manual line.
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.SourceType)
    End Get
  End Property
  ''' <summary>
  ''' Name of the source type: a user-code override if the hook supplies one, otherwise a fixed
  ''' mapping from the code.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_SourceType_Formatted As String
    Get
      Dim formatString As String = ""
      If UserGetFormattedValue("SubsidyTransLineID_SourceType", formatString) = False Then
        ' Cases match by value, so their textual order (2 after 19, 3 after 21) has no effect on
        ' the result; e.g. code 13 returns "Study Charge".
        Select Case SubsidyTransLineID_SourceType
          Case 0 : Return "Manual"
          Case 1 : Return "Tuition Charge"
          Case 11 : Return "Audition"
          Case 12 : Return "Event Charge"
          Case 13 : Return "Study Charge"
          Case 15 : Return "Exam Session Charge"
          Case 16 : Return "Group Membership Extra"
          Case 17 : Return "Event Extra"
          Case 18 : Return "Exam Session Accompanist"
          Case 19 : Return "Delivery Charge"
          Case 2 : Return "Group Membership"
          Case 20 : Return "Exam Certificate Cost"
          Case 21 : Return "Resource Purchase"
          Case 3 : Return "Hire Charge"
          Case 4 : Return "School Contract"
          Case 5 : Return "Tuition Subsidy"
          Case 6 : Return "Hire Subsidy"
          ' Codes with no case, such as 7, 14 or 22, return an empty string rather than raising an
          ' error.
          Case Else : Return ""
        End Select
      End If
      Return formatString
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_SourceType", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
      End If
      Return lblDsc
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the source-type field itself; no value test is applied in any view mode.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_SourceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The per-option properties that follow cover each of the seventeen codes named in the formatted
  ''' mapping. Each reports whether that source-type option is visible, keyed by the field key plus
  ''' the option name without spaces.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_SourceType_Manual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_Manual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' With no user verdict every option is shown; these rules never look at the current
        ' SourceType value.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      ' Only an unhandled enum value reaches this line, and it hides the option.
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_TuitionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_TuitionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_Audition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_EventCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_EventCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_StudyCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_StudyCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_ExamSessionCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamSessionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The key suffix GroupMembershipExtra corresponds to code 16 in the formatted mapping.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_SourceType_GroupMembershipExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_GroupMembershipExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_EventExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_EventExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamSessionAccompanist")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_DeliveryCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_DeliveryCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_GroupMembership_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_GroupMembership")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_ExamCertificateCost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ExamCertificateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Resource Purchase is code 21, the highest code the formatted mapping names.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_SourceType_ResourcePurchase_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_ResourcePurchase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_HireCharge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_HireCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_SchoolContract_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_SchoolContract")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceType_TuitionSubsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_TuitionSubsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Hire Subsidy, code 6, is the last option property; all seventeen share this same three-case
  ''' body.
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_SourceType_HireSubsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceType_HireSubsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable SourceID of the linked line, unlike the non-nullable LedgerCode and ServiceType.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "SourceID")>
  Public ReadOnly Property SubsidyTransLineID_SourceID As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.SourceID)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_SourceID_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_SourceID", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' In flat view a SourceID with no value hides the field; any Guid value, including the
            ' design-mode one, keeps it shown.
            If SubsidyTransLineID_SourceID Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable ActivityRate of the linked line, with the same design-mode value and visibility rule
  ''' as SourceID.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "ActivityRate")>
  Public ReadOnly Property SubsidyTransLineID_ActivityRate As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.ActivityRate)
    End Get
  End Property

  Public ReadOnly Property SubsidyTransLineID_ActivityRate_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_ActivityRate", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
      End If
      Return lblDsc
    End Get
  End Property
  Public ReadOnly Property SubsidyTransLineID_ActivityRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyTransLineID_ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.Flat Then
            ' Trace: in flat view with no user verdict, an ActivityRate without a value returns
            ' False; the same line in another view mode returns True two lines below.
            If SubsidyTransLineID_ActivityRate Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable PupilID of the linked line; design mode returns the same fixed Guid as the other Guid
  ''' fields.
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "PupilID")>
  Public ReadOnly Property SubsidyTransLineID_PupilID As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(SubsidyTransLineID_DLInvoiceLineLK Is Nothing, Nothing, SubsidyTransLineID_DLInvoiceLineLK.PupilID)
    End Get
  End Property

  ''' <summary>
  ''' Caption for PupilID, taken from a user override or else from the language string with default
  ''' text "Pupil ID".
  ''' </summary>
  Public ReadOnly Property SubsidyTransLineID_PupilID_Label As String
    Get
      Dim lblDsc As String = ""
      If UserGetLabelDsc("SubsidyTransLineID_PupilID", lblDsc) = False Then
        lblDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return lblDsc
    End Get
  End Property

End Class
