' Exposes the debtor's debt-allowance, instalment and direct-debit fields as read-only values,
' each read from Debtor_DebtorLK with null propagation, so a missing debtor gives Nothing, an
' empty string or zero instead of an error. Most fields come with companion _Formatted, _Label and
' _Visible properties. Each companion asks a user hook first (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility) and uses its built-in default only when the hook
' declines. In design mode the values are fixed samples, so a designer can lay out the form
' without data. The visibility rule hides empty fields only in View mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel


#Region "Debtor Info"

  'Debt Allowance Date.
  <VSEditor("tblDebtor", "DebtAllowanceDate")>
  Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
    Get
      ' The string sample is converted implicitly to a Date at run time, so the designer shows a
      ' filled-in date.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      ' When no debtor is loaded, the null-conditional gives Nothing, so HasValue is False and the
      ' formatted and visible properties treat the date as empty.
      Return Debtor_DebtorLK?.DebtAllowanceDate
    End Get
  End Property

  Public ReadOnly Property [Debtor_DebtAllowanceDate_Formatted] As String
    Get
      Dim result As String = ""
      ' The hook gets the first say. When it returns True, the built-in format is skipped and
      ' result is returned as the hook left it.
      If Not UserGetFormattedValue(NameOf(Debtor_DebtAllowanceDate), result) Then
        ' A date with no value leaves the empty string. Otherwise the format gives a two-digit
        ' day, an abbreviated month and a two-digit year. The month name follows CurrentUICulture
        ' rather than CurrentCulture.
        If Debtor_DebtAllowanceDate.HasValue Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
      End If

      Return result
    End Get
  End Property

  'Wanted to put the label in code for Xperios Specific fields.
  Public ReadOnly Property [Debtor_DebtAllowanceDate_Label] As String
    Get
      Dim result As String = ""
      ' A label supplied by the hook wins. Otherwise the "DebtAllowanceDate" language key is
      ' looked up, with the English text as its default.
      If Not UserGetLabelDsc(NameOf(Debtor_DebtAllowanceDate), result) Then
        result = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DebtAllowanceDate_Visible] As Boolean
    Get
      ' No and Yes from the hook are final. Other falls through to the mode-based rule below. Any
      ' value outside these three hides the field.
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          ' In View mode an unset date is hidden so read-only screens skip empty rows. In every
          ' other mode the field stays visible whatever its value.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Debtor_DebtAllowanceDate.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
  Public ReadOnly Property [Debtor_DebtAllowanceNotes] As String
    Get
      ' Design-mode placeholder, so the notes box shows text in the designer.
      If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
      Return Debtor_DebtorLK?.DebtAllowanceNotes
    End Get
  End Property

  Public ReadOnly Property [Debtor_DebtAllowanceNotes_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DebtAllowanceNotes), result) Then
        result = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DebtAllowanceNotes_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceNotes))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string equality treats Nothing as equal to "", so notes that are null, and a
            ' missing debtor, both hide the field in View mode.
            If Debtor_DebtAllowanceNotes = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Installment Option.
  <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
  Public ReadOnly Property [Debtor_InstallmentOption] As String
    Get
      ' "A" is one of the four codes the formatter knows, so the designer shows "On Application Or
      ' Offer" instead of a blank.
      If Bootstrapper.IsDesignMode Then Return "A"
      Return Debtor_DebtorLK?.InstallmentOption
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_Formatted] As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Debtor_InstallmentOption), result) Then
        ' Nothing ends up as the same empty text as an unknown code below.
        If Debtor_InstallmentOption Is Nothing Then
          result = ""
        Else
          ' The one-letter code maps to fixed English text; for example "M" gives "Monthly
          ' Installments". These texts do not go through XperiosLanguage as the labels do. Any
          ' code outside A, I, M and T formats as an empty string.
          Select Case Debtor_InstallmentOption
            Case "A"
              result = "On Application Or Offer"
            Case "I"
              result = "On Invoice"
            Case "M"
              result = "Monthly Installments"
            Case "T"
              result = "Termly Installments"
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_InstallmentOption), result) Then
        ' Same fallback pattern as the other labels: a hook label wins, then the
        ' "InstallmentOption" language key with its English default.
        result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_InstallmentOption))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Only an empty or Nothing code hides the field in View mode. An unrecognised
            ' non-empty code stays visible even though its formatted text is empty.
            If Debtor_InstallmentOption = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_OnApplicationOrOffer_Visible] As Boolean
    Get
      ' Per-option visibility has no mode or value rule: Other counts as visible, so the option
      ' shows unless the hook answers No or returns an unlisted value.
      Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_OnInvoice_Visible] As Boolean
    Get
      ' Same rule as the other per-option flags: only No or an unlisted hook result hides the "On
      ' Invoice" option.
      Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_MonthlyInstallments_Visible] As Boolean
    Get
      ' Same per-option rule for the monthly option, keyed by its literal name.
      Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property [Debtor_InstallmentOption_TermlyInstallments_Visible] As Boolean
    Get
      ' Same per-option rule for the termly option, keyed by its literal name.
      Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Direct Debit Sort Code.
  <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
  Public ReadOnly Property [Debtor_DDSortCode] As String
    Get
      ' Design-mode placeholder for the sort code.
      If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
      ' Returns Nothing when no debtor is loaded, which the visibility check below treats as
      ' empty.
      Return Debtor_DebtorLK?.DDSortCode
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDSortCode_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDSortCode), result) Then
        ' Fallback label text comes from the language table, with "DDSort Code" as the default.
        result = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDSortCode_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSortCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or empty sort code hides the field in View mode only.
            If Debtor_DDSortCode = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Direct Debit Account Number.
  <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
  Public ReadOnly Property [Debtor_DDAccountNo] As String
    Get
      ' Design-mode placeholder for the account number.
      If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
      Return Debtor_DebtorLK?.DDAccountNo
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAccountNo_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDAccountNo), result) Then
        result = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAccountNo_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with the sort code, a Nothing value compares equal to "" and is hidden in View
            ' mode.
            If Debtor_DDAccountNo = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Direct Debit Account Name.
  <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
  Public ReadOnly Property [Debtor_DDAccountName] As String
    Get
      ' Design-mode placeholder for the account name.
      If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
      Return Debtor_DebtorLK?.DDAccountName
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAccountName_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDAccountName), result) Then
        result = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAccountName_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountName))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or empty account name hides the field in View mode only.
            If Debtor_DDAccountName = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DDAmount")>
  Public ReadOnly Property [Debtor_DDAmount] As Decimal
    Get
      ' A sample of 1 is non-zero, so the designer also shows the field in View mode.
      If Bootstrapper.IsDesignMode Then Return 1
      ' Coalescing to 0D means the property never returns Nothing. A missing debtor and a stored
      ' zero therefore look the same to the formatter and to the visibility rule.
      Return If(Debtor_DebtorLK?.DDAmount, 0D)
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAmount_Formatted] As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Debtor_DDAmount), result) Then
        ' No format provider is passed, so "{0:c}" uses CurrentCulture's currency symbol and
        ' decimals. Under en-GB, 1234.5 gives "£1,234.50", and a missing amount shows as "£0.00"
        ' rather than blank.
        result = String.Format("{0:c}", Debtor_DDAmount)
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAmount_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDAmount), result) Then
        result = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDAmount_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAmount))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a zero amount is hidden, including a genuine stored zero, because 0
            ' also stands for "no value" here.
            If Debtor_DDAmount = 0 Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Direct Debit Ref.
  <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
  Public ReadOnly Property [Debtor_DDRef] As String
    Get
      ' Design-mode placeholder for the reference.
      If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
      Return Debtor_DebtorLK?.DDRef
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDRef_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDRef), result) Then
        result = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDRef_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDRef))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or empty reference hides the field in View mode only.
            If Debtor_DDRef = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DDStartDate")>
  Public ReadOnly Property [Debtor_DDStartDate] As Date?
    Get
      ' As with the allowance date, the string sample is converted implicitly to a Date for the
      ' designer.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return Debtor_DebtorLK?.DDStartDate
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDStartDate_Formatted] As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Debtor_DDStartDate), result) Then
        ' Same two-digit-year pattern and CurrentUICulture month names as the allowance date; an
        ' unset start date formats as "".
        If Debtor_DDStartDate.HasValue Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
      End If

      Return result
    End Get
  End Property

  'Wanted to put the label in code for Xperios Specific fields.
  Public ReadOnly Property [Debtor_DDStartDate_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDStartDate), result) Then
        result = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDStartDate_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDStartDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An unset start date is hidden in View mode but shown in any other mode.
            If Not Debtor_DDStartDate.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DDNextPaymentDate")>
  Public ReadOnly Property [Debtor_DDNextPaymentDate] As Date?
    Get
      ' Design-mode sample date, converted implicitly from the string.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return Debtor_DebtorLK?.DDNextPaymentDate
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDNextPaymentDate_Formatted] As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Debtor_DDNextPaymentDate), result) Then
        ' Uses the same date pattern as the other date fields; with no value the text stays empty.
        If Debtor_DDNextPaymentDate.HasValue Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
      End If

      Return result
    End Get
  End Property

  'Wanted to put the label in code for Xperios Specific fields.
  Public ReadOnly Property [Debtor_DDNextPaymentDate_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor_DDNextPaymentDate), result) Then
        result = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDNextPaymentDate_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_DDNextPaymentDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Other
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An unset next payment date is hidden in View mode only.
            If Not Debtor_DDNextPaymentDate.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Direct Debit Amount. (Ddsubmitted amount)
  <VSEditor("tblDebtor", "DDSubmittedAmount")>
  Public ReadOnly Property [Debtor_DDSubmittedAmount] As Decimal
    Get
      ' A sample of 1 gives the designer a non-zero amount to format.
      If Bootstrapper.IsDesignMode Then Return 1
      ' Like DDAmount, a missing debtor or null value becomes 0D, so the formatted text shows a
      ' zero currency amount instead of staying blank.
      Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDSubmittedAmount_Formatted] As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Debtor_DDSubmittedAmount), result) Then
        ' Formats with CurrentCulture like DDAmount. This field has no _Visible companion here, so
        ' its visibility is not governed by the zero rule.
        result = String.Format("{0:c}", Debtor_DDSubmittedAmount)
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property [Debtor_DDSubmittedAmount_Label] As String
    Get
      Dim result As String = ""
      ' A hook label wins; otherwise the "DDSubmittedAmount" language key is used, with
      ' "DDSubmitted Amount" as its default.
      If Not UserGetLabelDsc(NameOf(Debtor_DDSubmittedAmount), result) Then
        result = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
      End If
      Return result
    End Get
  End Property












#End Region


End Class
