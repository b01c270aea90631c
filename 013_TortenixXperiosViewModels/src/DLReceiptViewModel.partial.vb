Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel.DataAnnotations

Partial Public Class DLReceiptViewModel
   Inherits ContactLedgerViewModel


#Region "LK Columns"

#Region "Debtor"

   ''' <summary>
   ''' This is the visibility rule every field in this region follows, keyed by the field's
   ''' property name. Never hides it and Force shows it. Auto shows it in every mode except View,
   ''' where it is hidden when the value is empty. Any other result hides it.
   ''' </summary>
   Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' VB string "=" treats Nothing as equal to "". A null status and an empty status are
             ' both hidden here.
             If Debtor_DebtorStatus = "" Then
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
   ''' Visibility for a single status choice has no value test. Auto always shows it, so only a
   ''' user rule returning Never (or an unknown result) hides it.
   ''' </summary>
   Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property

   <VSEditor("tblDebtor", "DebtAllowanceDate")> _
   Public ReadOnly Property Debtor_DebtAllowanceDate() As System.Nullable(Of System.DateTime)
     Get
       ' The design-mode check runs first, so the designer gets a fixed sample date and never
       ' reads Debtor_DebtorLK.
       If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
       ' This is Nothing when no debtor row is linked, which is the case the Auto rule hides in
       ' View mode.
       Return Debtor_DebtorLK?.DebtAllowanceDate
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
     Get
       Dim strReturn As String = ""
       ' A user formatting rule is checked first. When it returns True its text is used even if
       ' the date is Nothing.
       If UserGetFormattedValue("Debtor_DebtAllowanceDate", strReturn) Then Return strReturn
       ' With no date and no user rule, the result is the empty string.
       If Debtor_DebtAllowanceDate Is Nothing Then
         Return strReturn
       End If
       ' The pattern gives a two-digit day, the month name abbreviated for CurrentUICulture, and
       ' a two-digit year.
       Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
     Get
       Dim strReturn As String = ""
       ' A user label rule wins. Otherwise the text comes from the language table under this key,
       ' with the second argument as the default.
       If UserGetLabelDsc("Debtor_DebtAllowanceDate", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' A Nothing date is what hides the field in View mode, so both an unset date and a
             ' missing debtor row hide it.
             If Debtor_DebtAllowanceDate Is Nothing Then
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
   ''' MaxLength 4000 bounds the notes text the editor accepts for this column.
   ''' </summary>
   <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)> _
   Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
     Get
       If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
       Return Debtor_DebtorLK?.DebtAllowanceNotes
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DebtAllowanceNotes", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
     End Get
   End Property
   Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' Nothing and "" both hide the notes in View mode.
             If Debtor_DebtAllowanceNotes = "" Then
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
   ''' MaxLength 1 holds exactly one of the single-letter codes decoded in
   ''' Debtor_InstallmentOption_Formatted.
   ''' </summary>
   <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)> _
   Public ReadOnly Property Debtor_InstallmentOption() As String
     Get
       ' The design-mode sample "A" is a valid code, so the designer shows the "On Application Or
       ' Offer" text.
       If Bootstrapper.IsDesignMode Then Return "A"
       Return Debtor_DebtorLK?.InstallmentOption
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_Formatted() As String
     Get
       Dim strReturn As String = ""
       ' A user rule can replace the code's description entirely before the built-in mapping is
       ' tried.
       If UserGetFormattedValue("Debtor_InstallmentOption", strReturn) Then Return strReturn
       ' The Nothing check returns before the Select, so a missing debtor row formats to "".
       If Debtor_InstallmentOption Is Nothing Then
         Return ""
       End If
       ' An unknown code, or an empty one, formats to "". Debtor_InstallmentOption_Visible tests
       ' the raw code, not this text, so an unknown code still shows the field in View mode, but
       ' blank.
       Select Case Debtor_InstallmentOption
         Case "A"
           Return "On Application Or Offer"
         Case "I"
           Return "On Invoice"
         Case "M"
           Return "Monthly Installments"
         Case "T"
           Return "Termly Installments"
         Case Else
           Return ""
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_InstallmentOption", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' The test is on the stored code, not the description. "" or Nothing hides the field
             ' in View mode.
             If Debtor_InstallmentOption = "" Then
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
   ''' As with the status choices, each instalment choice is shown under Auto. A user rule can hide
   ''' one choice without hiding the field.
   ''' </summary>
   Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property

   ''' <summary>
   ''' The sort code and account number each allow at most eight characters here.
   ''' </summary>
   <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)> _
   Public ReadOnly Property Debtor_DDSortCode() As String
     Get
       If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
       Return Debtor_DebtorLK?.DDSortCode
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSortCode_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDSortCode", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' Nothing and "" both hide the sort code in View mode.
             If Debtor_DDSortCode = "" Then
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

   <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)> _
   Public ReadOnly Property Debtor_DDAccountNo() As String
     Get
       If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
       Return Debtor_DebtorLK?.DDAccountNo
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAccountNo_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDAccountNo", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' Nothing and "" both hide the account number in View mode.
             If Debtor_DDAccountNo = "" Then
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

   <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)> _
   Public ReadOnly Property Debtor_DDAccountName() As String
     Get
       If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
       Return Debtor_DebtorLK?.DDAccountName
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAccountName_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDAccountName", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' Nothing and "" both hide the account name in View mode.
             If Debtor_DDAccountName = "" Then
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

   <VSEditor("tblDebtor", "DDAmount")> _
   Public ReadOnly Property Debtor_DDAmount() As Decimal
     Get
       ' A non-zero design-mode sample keeps the amount visible in the designer under the Auto
       ' rule.
       If Bootstrapper.IsDesignMode Then Return 1
       ' When no debtor row is linked, the null-conditional yields Nothing instead of throwing.
       ' The Auto rule in Debtor_DDAmount_Visible then sees 0, so a missing row and a true zero
       ' amount look the same.
       Return Debtor_DebtorLK?.DDAmount
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAmount_Formatted() As String
     Get
       Dim strReturn As String = ""
       If UserGetFormattedValue("Debtor_DDAmount", strReturn) Then Return strReturn
       ' String.Format without a provider uses CurrentCulture, not CurrentUICulture as the date
       ' fields do. The currency symbol and separators can therefore follow a different culture
       ' from the month names.
       Return String.Format("{0:c}", Debtor_DDAmount)
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAmount_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDAmount", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDAmount")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' In View mode a zero amount counts as empty and the field is hidden. Any other
             ' value, negative included, is shown. In other view modes the field always shows so
             ' it can be filled in.
             If Debtor_DDAmount = 0 Then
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

   <VSEditor("tblDebtor", "DDRef", MaxLength:=50)> _
   Public ReadOnly Property Debtor_DDRef() As String
     Get
       If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
       Return Debtor_DebtorLK?.DDRef
     End Get
   End Property
   Public ReadOnly Property Debtor_DDRef_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDRef", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDRef_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDRef")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' Nothing and "" both hide the reference in View mode.
             If Debtor_DDRef = "" Then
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

   <VSEditor("tblDebtor", "DDStartDate")> _
   Public ReadOnly Property Debtor_DDStartDate() As System.Nullable(Of System.DateTime)
     Get
       If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
       Return Debtor_DebtorLK?.DDStartDate
     End Get
   End Property
   Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
     Get
       Dim strReturn As String = ""
       ' A user formatting rule takes precedence over the null check and the date pattern.
       If UserGetFormattedValue("Debtor_DDStartDate", strReturn) Then Return strReturn
       If Debtor_DDStartDate Is Nothing Then
         Return strReturn
       End If
       Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
     End Get
   End Property
   Public ReadOnly Property Debtor_DDStartDate_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDStartDate", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' An unset start date hides the field only in View mode. In other modes it stays
             ' visible so it can be entered.
             If Debtor_DDStartDate Is Nothing Then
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

   <VSEditor("tblDebtor", "DDNextPaymentDate")> _
   Public ReadOnly Property Debtor_DDNextPaymentDate() As System.Nullable(Of System.DateTime)
     Get
       If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
       Return Debtor_DebtorLK?.DDNextPaymentDate
     End Get
   End Property
   Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted() As String
     Get
       Dim strReturn As String = ""
       ' A user formatting rule takes precedence over the null check and the date pattern.
       If UserGetFormattedValue("Debtor_DDNextPaymentDate", strReturn) Then Return strReturn
       If Debtor_DDNextPaymentDate Is Nothing Then
         Return strReturn
       End If
       Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
     End Get
   End Property
   Public ReadOnly Property Debtor_DDNextPaymentDate_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDNextPaymentDate", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' An unset next payment date hides the field only in View mode.
             If Debtor_DDNextPaymentDate Is Nothing Then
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

   <VSEditor("tblDebtor", "DDSubmittedAmount")> _
   Public ReadOnly Property Debtor_DDSubmittedAmount() As Decimal
     Get
       ' A non-zero design-mode sample keeps the submitted amount visible in the designer under
       ' the Auto rule.
       If Bootstrapper.IsDesignMode Then Return 1
       ' With no debtor row, the Auto rule sees 0 here, the same as a real zero.
       Return Debtor_DebtorLK?.DDSubmittedAmount
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted() As String
     Get
       Dim strReturn As String = ""
       If UserGetFormattedValue("Debtor_DDSubmittedAmount", strReturn) Then Return strReturn
       ' This uses CurrentCulture for the currency format, as Debtor_DDAmount_Formatted does.
       Return String.Format("{0:c}", Debtor_DDSubmittedAmount)
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSubmittedAmount_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDSubmittedAmount", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' A zero submitted amount is treated as empty and hidden in View mode.
             If Debtor_DDSubmittedAmount = 0 Then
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

   <VSEditor("tblDebtor", "DDSubmittedDate")> _
   Public ReadOnly Property Debtor_DDSubmittedDate() As System.Nullable(Of System.DateTime)
     Get
       If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
       Return Debtor_DebtorLK?.DDSubmittedDate
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSubmittedDate_Formatted() As String
     Get
       Dim strReturn As String = ""
       ' A user formatting rule takes precedence over the null check and the date pattern.
       If UserGetFormattedValue("Debtor_DDSubmittedDate", strReturn) Then Return strReturn
       If Debtor_DDSubmittedDate Is Nothing Then
         Return strReturn
       End If
       Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSubmittedDate_Label() As String
     Get
       Dim strReturn As String = ""
       If UserGetLabelDsc("Debtor_DDSubmittedDate", strReturn) Then Return strReturn
       Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
     End Get
   End Property
   Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
             ' An unset submitted date hides the field only in View mode.
             If Debtor_DDSubmittedDate Is Nothing Then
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

#End Region

 End Class
