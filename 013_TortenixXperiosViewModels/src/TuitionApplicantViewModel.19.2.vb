Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    Public ReadOnly Property Debtor_DisplayName As String
        Get
            ' Design mode returns fixed placeholders so a bound view can render without a debtor
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Null-conditional access yields Nothing when no debtor is linked, instead of
                ' throwing.
                Return Debtor_DebtorLK?.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' User code receives the string key passed to each hook, not the property, so renaming this
    ''' property means updating those keys too.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty placeholder, so the field passes the view-mode empty check in the
                ' designer.
                Return "(AccountNo Value)"
            Else
                Return Debtor_DebtorLK?.AccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim s As String = ""
            ' A user-supplied label wins. Otherwise the language string keyed "AccountNo" is used,
            ' with "Account No" as the fallback text.
            If UserGetLabelDsc("Debtor_AccountNo", s) Then Return s
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property


    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            ' User code decides first. Disallow always hides and Demand always shows, even when
            ' empty. Allow shows the field but hides an empty value in view mode only, so empty
            ' fields stay editable in other modes.
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string = treats Nothing as equal to "", so this also hides the field
                        ' when there is no linked debtor and AccountNo comes back Nothing.
                        If Debtor_AccountNo = "" Then Return False
                    End If
                    Return True
            End Select
            ' Any result other than the three handled values hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes mapped in Debtor_DebtorStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "C" is a mapped code, so in the designer Debtor_DebtorStatus_Formatted shows
                ' "Closed" instead of blank.
                Return "C"
            Else
                Return Debtor_DebtorLK?.DebtorStatus
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied formatted value wins over the built-in mapping below.
            If UserGetFormattedValue("Debtor_DebtorStatus", s) Then Return s
            ' A missing debtor or a null status yields an empty string rather than reaching the
            ' code mapping.
            If Debtor_DebtorStatus Is Nothing Then Return ""
            Select Case Debtor_DebtorStatus
                Case "C" : Return "Closed"
                Case "H" : Return "Held"
                Case "N" : Return "Normal"
                ' Codes outside C, H and N display as blank rather than as the raw letter.
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtorStatus = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            ' Option entries do not look at the current status: Allow and Demand both show them,
            ' and only Disallow hides them.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.DebtAllowanceDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", s) Then Return s
            ' Formats with CurrentUICulture, so the month abbreviation follows the UI language.
            ' The design-mode value shows as "01-Jan-00" under an English culture; "yy" keeps only
            ' two year digits.
            If Debtor_DebtAllowanceDate IsNot Nothing Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            ' With no date present, this returns s, which started as an empty string before the
            ' hook call.
            Return s
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a nullable date, emptiness means Nothing; there is no "" comparison
                        ' as with the string fields.
                        If Debtor_DebtAllowanceDate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Return Debtor_DebtorLK?.DebtAllowanceNotes
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtAllowanceNotes = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes mapped in Debtor_InstallmentOption_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "A" is a mapped code, so in the designer the formatted value shows "On
                ' Application Or Offer".
                Return "A"
            Else
                Return Debtor_DebtorLK?.InstallmentOption
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", s) Then Return s
            If Debtor_InstallmentOption Is Nothing Then Return ""
            ' Codes map to display text only here. The per-option _Visible properties use their
            ' own keys and do not read this value.
            Select Case Debtor_InstallmentOption
                Case "A" : Return "On Application Or Offer"
                Case "I" : Return "On Invoice"
                Case "M" : Return "Monthly Installments"
                Case "T" : Return "Termly Installments"
                ' Codes outside A, I, M and T display as blank rather than as the raw letter.
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", s) Then Return s
            Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
        End Get
    End Property


    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_InstallmentOption = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDSortCode Value)"
            Else
                Return Debtor_DebtorLK?.DDSortCode
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", s) Then Return s
            ' The fallback text is shown exactly as written when no language string exists for the
            ' key.
            Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDSortCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            Else
                Return Debtor_DebtorLK?.DDAccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
        End Get
    End Property


    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountNo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            Else
                Return Debtor_DebtorLK?.DDAccountName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
        End Get
    End Property


    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-zero so the field stays visible in view mode at design time.
                Return 1
            Else
                ' A missing debtor and a null DDAmount both become 0, so callers never see Nothing
                ' here and cannot tell either case from a stored zero.
                Return If(Debtor_DebtorLK?.DDAmount, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", s) Then Return s
            ' With no format provider, the currency symbol and decimals come from CurrentCulture,
            ' not the CurrentUICulture the date fields use. The design-mode value 1 shows as
            ' "£1.00" under en-GB.
            Return String.Format("{0:c}", Debtor_DDAmount)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
        End Get
    End Property


    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty, so a genuine zero amount is hidden in view mode
                        ' just like a missing debtor.
                        If Debtor_DDAmount = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            Else
                Return Debtor_DebtorLK?.DDRef
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DDRef", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
        End Get
    End Property


    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDRef = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.DDStartDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", s) Then Return s
            ' Same culture and format as the debt allowance date.
            If Debtor_DDStartDate IsNot Nothing Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            Return s
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", s) Then Return s
            Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
        End Get
    End Property


    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in view mode only when no start date exists; any date, however
                        ' old, counts as present.
                        If Debtor_DDStartDate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.DDNextPaymentDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", s) Then Return s
            ' Same culture and format as the other date fields; with no date present, s is
            ' returned.
            If Debtor_DDNextPaymentDate IsNot Nothing Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            Return s
        End Get
    End Property

End Class
