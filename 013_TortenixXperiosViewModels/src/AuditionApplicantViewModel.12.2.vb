Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
	Inherits PupilActivityViewModel
    Public ReadOnly Property Booker_CustomerNo_Visible() As Boolean
        Get
            ' Each *_Visible property first asks UserCodeCheckVisibility with the property's name.
            ' Names such as "Debtor_DebtorStatus_Closed" are separate keys from
            ' "Debtor_DebtorStatus", so each option can be switched on its own.
            Select Case UserCodeCheckVisibility("Booker_CustomerNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Conditional means the field hides in Display mode only when it has no value.
                    ' In every other view mode it shows even when empty.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A customer number of 0 counts as empty for the Conditional rule in
                        ' Display mode.
                        If Booker_CustomerNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility result other than No_, Yes or Conditional hides the field.
                Case Else
                    Return False
            End Select
        End Get
	End Property
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            If Debtor IsNot Nothing Then
                ' The lookup is reloaded only when nothing is cached or the cached ID no longer
                ' matches Debtor. A matching lookup is reused, so changing Debtor is what triggers
                ' a new load.
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                    ' The load is started but not awaited, so this read returns whatever is cached
                    ' right now. That can be Nothing or the lookup for an earlier Debtor. Each
                    ' read made while the IDs still differ starts another task, and the Debtor_
                    ' properties below all read through here.
                    Threading.Tasks.Task.Run(Async Function()
                                                 Await EnsureDebtor_DebtorLKLoadedAsync()
                                             End Function)
                End If
            Else
                ' Clearing the cache when Debtor is Nothing means a Debtor set later always counts
                ' as a mismatch and gets a fresh load.
                m_Debtor_DebtorLK = Nothing
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Assigning Nothing only clears the cache. Debtor keeps its value and nothing is
            ' marked modified, so the next read of the getter starts a reload for that same
            ' Debtor.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing Then
                ' AndAlso binds tighter than OrElse, so this reads as (Debtor set and different
                ' from the lookup ID) OrElse (Debtor not set). Assigning a lookup whose ID already
                ' equals Debtor changes nothing and marks nothing modified.
                If Debtor IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID OrElse Debtor Is Nothing Then
                    Debtor = m_Debtor_DebtorLK.ID
                    ' An attached record flags its parent collection as modified instead of
                    ' itself. A detached record carries its own flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when no lookup is cached, including the short period before a background
    ''' load has replaced it.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            ' In design mode a fixed sample is returned and Debtor_DebtorLK is never read, so no
            ' background load is started from the designer.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Debtor_DebtorLK?.DisplayName
            End If
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                Return Debtor_DebtorLK?.AccountNo
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim amt = ""
            ' A user-defined label wins. Otherwise the language lookup uses the bare column name
            ' without the "Debtor_" prefix, with the English text as fallback.
            If Not UserGetLabelDsc("Debtor_AccountNo", amt) Then
                amt = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Visual Basic a Nothing string compares equal to "", so this also
                        ' hides the field while no debtor is linked or the lookup has not loaded
                        ' yet.
                        If Debtor_AccountNo = "" Then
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
    <Tortenix.Core.VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The design-time sample is a real code, so the designer shows "Closed" in the
                ' formatted field.
                Return "C"
            Else
                Return Debtor_DebtorLK?.DebtorStatus
            End If
        End Get
	End Property
    ''' <summary>
    ''' Formatted values read Debtor_DebtorStatus, which goes through Debtor_DebtorLK, so reading a
    ''' formatted value can also start a load.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim amt = ""
            ' A user-supplied format takes precedence. Otherwise the known codes map to fixed
            ' English text that does not go through XperiosLanguage.
            If Not UserGetFormattedValue("Debtor_DebtorStatus", amt) Then
                If Debtor_DebtorStatus Is Nothing Then
                    amt = ""
                Else
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            ' These Returns leave the getter directly, so only an unknown code
                            ' falls through to the empty result below.
                            Return "Closed"
                        Case "H"
                            Return "Held"
                        Case "N"
                            Return "Normal"
                    End Select
                    ' Any code not listed, including "", formats as an empty string rather than
                    ' the raw code.
                    amt = ""
                End If
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", amt) Then
                amt = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible() As Boolean
        Get
            ' Option-level visibility has no value-dependent rule. Conditional is treated the same
            ' as Yes here, unlike the field-level checks.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate() As Date?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.DebtAllowanceDate
            End If
        End Get
	End Property
    ''' <summary>
    ''' Debtor_DebtAllowanceDate is read twice here. Each read goes through Debtor_DebtorLK, so the
    ''' two reads can see different lookups if a load finishes in between.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
        Get
            Dim amt = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", amt) Then
                If Debtor_DebtAllowanceDate IsNot Nothing Then
                    ' The month abbreviation comes from the UI culture, so 1 January 2000 under
                    ' en-GB prints "01-Jan-00". When the date is Nothing and no user format
                    ' applies, the result stays "".
                    amt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", amt) Then
                amt = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A date hides both when the debtor has no date and when no lookup is
                        ' available, because the null-conditional read yields Nothing in both
                        ' cases.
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
    <Tortenix.Core.VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Return Debtor_DebtorLK?.DebtAllowanceNotes
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", amt) Then
                amt = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    <Tortenix.Core.VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The design-time sample "A" formats as "On Application Or Offer" in the designer.
                Return "A"
            Else
                Return Debtor_DebtorLK?.InstallmentOption
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted() As String
        Get
            Dim amt = ""
            If Not UserGetFormattedValue("Debtor_InstallmentOption", amt) Then
                If Debtor_InstallmentOption Is Nothing Then
                    amt = ""
                Else
                    ' Same mapping rule as the status: A, I, M and T give fixed English text, and
                    ' anything else gives "".
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            Return "On Application Or Offer"
                        Case "I"
                            Return "On Invoice"
                        Case "M"
                            Return "Monthly Installments"
                        Case "T"
                            Return "Termly Installments"
                    End Select
                    amt = ""
                End If
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_InstallmentOption", amt) Then
                amt = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DDSortCode Value)"
            Else
                Return Debtor_DebtorLK?.DDSortCode
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", amt) Then
                ' The fallback English text is taken from the column name as written, so
                ' "DDSortCode" becomes "DDSort Code".
                amt = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    <Tortenix.Core.VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            Else
                Return Debtor_DebtorLK?.DDAccountNo
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", amt) Then
                amt = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    <Tortenix.Core.VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            Else
                Return Debtor_DebtorLK?.DDAccountName
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_DDAccountName_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", amt) Then
                amt = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    <Tortenix.Core.VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' In design mode Debtor_DDAmount is 1D. That keeps Debtor_DDAmount_Visible true
                ' under Conditional and gives the formatted field a currency value to show.
                Return 1D
            Else
                Return Debtor_DebtorLK?.DDAmount
            End If
        End Get
	End Property
    ''' <summary>
    ''' User formatting is applied first. The default path always formats a number, so with no
    ''' override the result is never empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim amt = ""
            If Not UserGetFormattedValue("Debtor_DDAmount", amt) Then
                ' No format provider is passed, so the currency symbol and separators follow the
                ' thread's CurrentCulture, while the dates use CurrentUICulture. For example, 1D
                ' under en-GB gives "£1.00".
                amt = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", amt) Then
                ' The key and the fallback text are the same, so without a translation the label
                ' shows "DDAmount" as it stands.
                amt = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero amount counts as empty, so under Conditional a debit amount of 0
                        ' is hidden in Display mode.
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
    <Tortenix.Core.VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            Else
                Return Debtor_DebtorLK?.DDRef
            End If
        End Get
	End Property
    Public ReadOnly Property Debtor_DDRef_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DDRef", amt) Then
                amt = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No_
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    <Tortenix.Core.VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate() As Date?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.DDStartDate
            End If
        End Get
	End Property
    ''' <summary>
    ''' Same formatting rule as Debtor_DebtAllowanceDate_Formatted: the UI culture and the dd-MMM-yy
    ''' pattern, with "" when there is no date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
        Get
            Dim amt = ""
            If Not UserGetFormattedValue("Debtor_DDStartDate", amt) Then
                If Debtor_DDStartDate IsNot Nothing Then
                    amt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return amt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim amt = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", amt) Then
                amt = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return amt
        End Get
    End Property
End Class
