' Exposes debt-allowance, installment-option and direct-debit columns of the linked debtor record
' as read-only view-model properties, each paired with a label and a visibility flag, and a
' formatted text where the value is a date, amount or code. Value properties read through
' Debtor_DebtorLK, return a placeholder in design mode and return Nothing when no debtor is
' linked. Formatted and label properties first offer the field name to a user hook
' (UserGetFormattedValue or UserGetLabelDsc) and use a built-in default only when the hook returns
' False. Visible properties turn the CheckVisibilityEnum from UserCodeCheckVisibility into a
' Boolean, and in VisibleIfData they hide a field only in ReadMode when its value is empty.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel

#Region "BEGIN Field:  Debtor_DebtAllowanceDate"

	''' <summary>
	''' Date text for display, built from the nullable Debtor_DebtAllowanceDate.
	''' </summary>
	Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
		Get
			Dim sOut As String = ""
			' When the hook returns True, whatever it left in sOut is returned as is and the
			' default date format below is skipped.
			If Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", sOut) = False Then
				If Me.Debtor_DebtAllowanceDate Is Nothing Then
					' A missing date shows as an empty string rather than throwing when the
					' nullable is converted.
					sOut = ""
				Else
					' CDate unwraps the nullable, and the pattern gives a two-digit year with a
					' month abbreviation from the current UI culture, so 5 March 2024 under an
					' English culture gives "05-Mar-24".
					sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.Debtor_DebtAllowanceDate))
				End If
				End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
		Get
			Dim sOut As String = ""
			' The label hook is keyed by the full field name, while the language lookup below uses
			' the bare column name plus an English default text.
			If Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
		Get
			' The same field-name string is the key for the formatted, label and visibility hooks,
			' so renaming it in one place breaks the link to its configuration.
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DebtAllowanceDate")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				' Only ReadMode hides an empty value; any other view mode shows the field whatever
				' it holds.
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					If Me.Debtor_DebtAllowanceDate Is Nothing Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			' Reached for any enum value not handled above, so an unrecognised visibility setting
			' hides the field.
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DebtAllowanceNotes"

	''' <summary>
	''' The attribute records the backing table, the column and a 4000-character limit for the
	''' editor.
	''' </summary>
	<VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)> _
	Public Overloads ReadOnly Property Debtor_DebtAllowanceNotes As String
		Get
            ' A fixed placeholder lets the designer show text without a loaded debtor record.
            If Bootstrapper.IsDesignMode = True Then Return "(DebtAllowanceNotes Value)"
			' With no linked debtor, Nothing is returned instead of raising a null reference.
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DebtAllowanceNotes
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DebtAllowanceNotes")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' In Visual Basic a String that is Nothing compares equal to "", so both a
					' missing debtor and blank notes hide the field here.
					If Me.Debtor_DebtAllowanceNotes = "" Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_InstallmentOption"

	<VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)> _
	Public Overloads ReadOnly Property Debtor_InstallmentOption As String
		Get
            ' "A" is one of the four codes mapped in Debtor_InstallmentOption_Formatted, so in
            ' design mode that property shows "On Application Or Offer".
            If Bootstrapper.IsDesignMode = True Then Return "A"
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.InstallmentOption
		End Get
	End Property

	''' <summary>
	''' Turns the one-character installment code into a readable phrase.
	''' </summary>
	Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
		Get
			Dim sOut As String = ""
			If Me.UserGetFormattedValue("Debtor_InstallmentOption", sOut) = False Then
				' Nothing, from a missing debtor or an unset column, gives an empty string before
				' the code is matched.
				If Me.Debtor_InstallmentOption Is Nothing Then
					sOut = ""
				Else
					' Codes are matched as exact strings: "M" gives "Monthly Installments", and
					' any code outside A, I, M and T falls to Case Else and shows as an empty
					' string.
					Select Case Me.Debtor_InstallmentOption
                    Case "A" : sOut = "On Application Or Offer"
                    Case "I" : sOut = "On Invoice"
                    Case "M" : sOut = "Monthly Installments"
                    Case "T" : sOut = "Termly Installments"
					Case Else : sOut = ""
					End Select
				End If
				End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_InstallmentOption_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_InstallmentOption", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_InstallmentOption")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Comparing with "" treats both Nothing and an empty code as no data, so the
					' field hides in ReadMode in either case.
					If Me.Debtor_InstallmentOption = "" Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property

    ''' <summary>
    ''' Visibility of the single option "On Application Or Offer", looked up under its own key so it
    ''' can be set apart from the main installment field.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            ' Unlike the field-level checks, this one neither reads the installment value nor
            ' looks at ViewMode.
            Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_InstallmentOption_OnApplicationOrOffer")
            Select Case mCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    ' VisibleIfData therefore behaves exactly like AlwaysVisible for this option.
                    Return True  'Always Visible, even if empty
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "On Invoice" option, with the same rules as the option above.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            ' Keyed under its own name, so its hook setting is independent of the other options.
            Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_InstallmentOption_OnInvoice")
            Select Case mCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True  'Always Visible, even if empty
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Monthly Installments" option; VisibleIfData shows it regardless of value
    ''' or view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_InstallmentOption_MonthlyInstallments")
            Select Case mCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True  'Always Visible, even if empty
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Termly Installments" option, following the same pattern as the other
    ''' three options.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_InstallmentOption_TermlyInstallments")
            Select Case mCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True  'Always Visible, even if empty
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "BEGIN Field:  Debtor_DDSortCode"

	''' <summary>
	''' The editor for this column is limited to 8 characters.
	''' </summary>
	<VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)> _
	Public Overloads ReadOnly Property Debtor_DDSortCode As String
		Get
            ' Design-time placeholder; at run time the value comes from the linked debtor.
            If Bootstrapper.IsDesignMode = True Then Return "(DDSortCode Value)"
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DDSortCode
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSortCode_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDSortCode", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDSortCode")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Nothing and "" both compare equal to "" here, so a missing debtor hides the
					' sort code in ReadMode.
					If Me.Debtor_DDSortCode = "" Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDAccountNo"

	''' <summary>
	''' The editor for this column is also limited to 8 characters.
	''' </summary>
	<VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)> _
	Public Overloads ReadOnly Property Debtor_DDAccountNo As String
		Get
            If Bootstrapper.IsDesignMode = True Then Return "(DDAccountNo Value)"
			' No linked debtor gives Nothing, which the visibility check below treats as empty.
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DDAccountNo
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountNo_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDAccountNo", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDAccountNo")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Hidden in ReadMode when the account number is Nothing or blank; shown in
					' every other view mode.
					If Me.Debtor_DDAccountNo = "" Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDAccountName"

	''' <summary>
	''' The editor for the account name is limited to 60 characters.
	''' </summary>
	<VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)> _
	Public Overloads ReadOnly Property Debtor_DDAccountName As String
		Get
            If Bootstrapper.IsDesignMode = True Then Return "(DDAccountName Value)"
			' Nothing is returned when the debtor link is absent.
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DDAccountName
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountName_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDAccountName", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDAccountName")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Same emptiness rule as the other text fields: Nothing or "" hides it, but
					' only in ReadMode.
					If Me.Debtor_DDAccountName = "" Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDAmount"

	''' <summary>
	''' No MaxLength is given, unlike the string columns above.
	''' </summary>
	<VSEditor("tblDebtor", "DDAmount")> _
	Public Overloads ReadOnly Property Debtor_DDAmount As Decimal
		Get
            ' Design mode shows an amount of 1 rather than a placeholder string, because the
            ' property is a Decimal.
            If Bootstrapper.IsDesignMode = True Then Return 1
			' Returning Nothing from a Decimal property yields 0, so a missing debtor looks the
			' same as a zero amount.
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DDAmount
		End Get
	End Property

	''' <summary>
	''' There is no empty-value branch because the Decimal is never Nothing; a missing debtor
	''' formats as zero currency.
	''' </summary>
	Public ReadOnly Property Debtor_DDAmount_Formatted As String
		Get
			Dim sOut As String = ""
			If Me.UserGetFormattedValue("Debtor_DDAmount", sOut) = False Then
				' "{0:c}" uses the current culture, not the UI culture the date formats use, so
				' 12.5 under en-GB gives "£12.50".
				sOut = String.Format("{0:c}", Me.Debtor_DDAmount)
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAmount_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDAmount", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDAmount")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' A zero amount, including one that comes from a missing debtor, hides the
					' field in ReadMode.
					If Me.Debtor_DDAmount = 0 Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDRef"

	''' <summary>
	''' The editor for the reference is limited to 50 characters.
	''' </summary>
	<VSEditor("tblDebtor", "DDRef", MaxLength:=50)> _
	Public Overloads ReadOnly Property Debtor_DDRef As String
		Get
            If Bootstrapper.IsDesignMode = True Then Return "(DDRef Value)"
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			' The reference is passed through unchanged and has no formatted variant.
			Return Me.Debtor_DebtorLK.DDRef
		End Get
	End Property

	Public ReadOnly Property Debtor_DDRef_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDRef", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDRef_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDRef")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Nothing or "" hides the reference, but only in ReadMode.
					If Me.Debtor_DDRef = "" Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDStartDate"

	''' <summary>
	''' Nullable date column, so a missing debtor and an unset date both come back as Nothing.
	''' </summary>
	<VSEditor("tblDebtor", "DDStartDate")> _
	Public Overloads ReadOnly Property Debtor_DDStartDate As Date?
		Get
            ' CDate parses the placeholder text using the current culture.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' In a Date? property this Nothing becomes a null value, not a default date, which the
			' formatter and visibility check rely on.
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DDStartDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDStartDate_Formatted As String
		Get
			Dim sOut As String = ""
			' Hook first; otherwise a null date gives "" and a set one the dd-MMM-yy text.
			If Me.UserGetFormattedValue("Debtor_DDStartDate", sOut) = False Then
				If Me.Debtor_DDStartDate Is Nothing Then
					sOut = ""
				Else
					' For example 1 January 2000 gives "01-Jan-00" under an English UI culture.
					sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.Debtor_DDStartDate))
				End If
				End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDStartDate_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDStartDate", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDStartDate")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' A null start date hides the field in ReadMode; other modes always show it.
					If Me.Debtor_DDStartDate Is Nothing Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDNextPaymentDate"

	''' <summary>
	''' Nullable like the start date, with the same design-mode placeholder and null handling.
	''' </summary>
	<VSEditor("tblDebtor", "DDNextPaymentDate")> _
	Public Overloads ReadOnly Property Debtor_DDNextPaymentDate As Date?
		Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			' The linked debtor's value is returned as is, null included.
			Return Me.Debtor_DebtorLK.DDNextPaymentDate
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
		Get
			Dim sOut As String = ""
			If Me.UserGetFormattedValue("Debtor_DDNextPaymentDate", sOut) = False Then
				If Me.Debtor_DDNextPaymentDate Is Nothing Then
					sOut = ""
				Else
					' Formatted with the same two-digit-year pattern and UI culture as the other
					' dates in this class.
					sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.Debtor_DDNextPaymentDate))
				End If
				End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDNextPaymentDate", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDNextPaymentDate")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Checks the nullable directly, so only a missing date hides it in ReadMode.
					If Me.Debtor_DDNextPaymentDate Is Nothing Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDSubmittedAmount"

	''' <summary>
	''' Decimal amount that follows the same pattern as Debtor_DDAmount.
	''' </summary>
	<VSEditor("tblDebtor", "DDSubmittedAmount")> _
	Public Overloads ReadOnly Property Debtor_DDSubmittedAmount As Decimal
		Get
            ' Design mode shows 1 so the currency format has a non-zero value to display.
            If Bootstrapper.IsDesignMode = True Then Return 1
			' Nothing becomes 0 for a Decimal, so an unlinked record reports a zero submitted
			' amount.
			If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
			Return Me.Debtor_DebtorLK.DDSubmittedAmount
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
		Get
			Dim sOut As String = ""
			If Me.UserGetFormattedValue("Debtor_DDSubmittedAmount", sOut) = False Then
				' Currency text from the current culture; a missing debtor shows as the zero
				' currency amount, not an empty string.
				sOut = String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
		Get
			Dim sOut As String = ""
			If Me.UserGetLabelDsc("Debtor_DDSubmittedAmount", sOut) = False Then
				sOut = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
			End If
			Return sOut
		End Get
	End Property

	Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
		Get
			Dim mCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = [UserCodeCheckVisibility]("Debtor_DDSubmittedAmount")
			Select Case mCheckVisibility
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadMode Then
					' Zero counts as no data, so a missing debtor or a zero amount hides the field
					' in ReadMode.
					If Me.Debtor_DDSubmittedAmount = 0 Then Return False
					Return True
				Else
					Return True
				End If
			End Select
			' Any unhandled visibility setting hides the submitted amount, matching every other
			' field here.
			Return False
		End Get
	End Property
#End Region

#Region "BEGIN Field:  Debtor_DDSubmittedDate"




#End Region

#Region "BEGIN Field:  Debtor_GiftAidAgreementDate"




#End Region

#Region "BEGIN Field:  Debtor_LastPaymentReminder"



#End Region

End Class
