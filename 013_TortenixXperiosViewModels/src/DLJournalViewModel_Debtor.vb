Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "Table [tblDebtor]"

#Region "Property [DebtorStatus] Visibility"

    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            ' The key is a literal string, so renaming Debtor_DebtorStatus does not change it.
            ' User overrides must match this exact text.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")

                Case CheckVisibilityEnum.ReturnFalse
                    Return False

                Case CheckVisibilityEnum.ReturnTrue
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    ' Only Read mode hides an empty field. Every other mode shows it so that a
                    ' value can be entered.
                    If ViewMode = ViewModeEnum.Read Then
                        ' In VB, comparing a string to "" with = is also True when the string is
                        ' Nothing. A missing status and an empty one therefore both hide the field
                        ' in Read mode.
                        If Debtor_DebtorStatus = "" Then Return False Else Return True

                    Else
                        Return True
                    End If

                ' Any result other than the three known values hides the field, so a new enum
                ' member defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [DebtorStatus_Closed] Visibility"

    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            ' Literal key for the "Closed" status choice. It is unrelated to any property name, so
            ' it must be kept in step with whatever user code checks it.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")

                Case CheckVisibilityEnum.ReturnFalse
                    Return False

                Case CheckVisibilityEnum.ReturnTrue
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    ' The default does not depend on the current status value, so every status
                    ' choice is offered unless user code hides it.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [DebtorStatus_Held] Visibility"

    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")

                Case CheckVisibilityEnum.ReturnFalse
                    Return False

                Case CheckVisibilityEnum.ReturnTrue
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    ' As with the Closed choice, this is shown by default whatever status is
                    ' stored.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [DebtorStatus_Normal] Visibility"

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")

                Case CheckVisibilityEnum.ReturnFalse
                    Return False

                Case CheckVisibilityEnum.ReturnTrue
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    ' As with the other status choices, this is shown by default regardless of the
                    ' stored status.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[DebtAllowanceDate] (Date)"

#Region "Property [DebtAllowanceDate] (Date)"

    ''' <summary>
    ''' The Debtor's "Debt Allowance Date".
    ''' </summary>
    ''' <see cref="tblDebtor_DebtAllowanceDate"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DebtAllowanceDate))>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' In design mode this returns a fixed text that VB converts implicitly to Date. The
            ' value is never Nothing there, so the Read-mode visibility check below shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' This gives Nothing when Debtor_DebtorLK is Nothing. The formatted text is then
            ' empty, and the field is hidden in Read mode.
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property

#End Region

#Region "Property [DebtAllowanceDate_Formatted] (Date)"

    ''' <summary>
    ''' The Debtor's "Debt Allowance Date".
    ''' <para/>
    ''' <inheritdoc cref="Debtor_DebtAllowanceDate"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_DebtAllowanceDate"/>
    ''' <para/>
    ''' This property is simply a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_DebtAllowanceDate"/>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim rtn As String = ""
            ' When this returns True, rtn is returned as it stands and no default formatting is
            ' applied.
            If UserGetFormattedValue(NameOf(Debtor_DebtAllowanceDate), rtn) = False Then
                If Debtor_DebtAllowanceDate.HasValue Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year, so the century is dropped. Month names follow
                    ' CurrentUICulture, not CurrentCulture. A missing date leaves rtn as the empty
                    ' string set above.
                    rtn = Debtor_DebtAllowanceDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [DebtAllowanceDate_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DebtAllowanceDate"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim lbl As String = ""
            ' When this returns True, lbl is returned as it stands and no translation is looked
            ' up.
            If UserGetLabelDsc(NameOf(Debtor_DebtAllowanceDate), lbl) = False Then
                ' The language key is the bare column name, without the Debtor_ prefix used for
                ' the override key on the line above.
                lbl = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DebtAllowanceDate_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DebtAllowanceDate"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            ' NameOf yields "Debtor_DebtAllowanceDate", so renaming the property also changes the
            ' key that user overrides are looked up by.
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceDate))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Emptiness for a date means no value at all. A present but early date is
                    ' still shown.
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DebtAllowanceDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DebtAllowanceNotes] (String)"

#Region "Property [DebtAllowanceNotes] (String)"

    ''' <summary>
    ''' The Debtor's "Debt Allowance Notes".
    ''' </summary>
    ''' <see cref="tblDebtor_DebtAllowanceNotes"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DebtAllowanceNotes), MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' The placeholder is non-empty, so the Read-mode check keeps the field visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"

            ' This can return Nothing when no debtor is loaded. The visibility check treats that
            ' the same as "".
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

#End Region

#Region "Property [DebtAllowanceNotes_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DebtAllowanceNotes"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim lbl As String = ""
            ' An override that returns True wins over the translated text.
            If UserGetLabelDsc(NameOf(Debtor_DebtAllowanceNotes), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DebtAllowanceNotes_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DebtAllowanceNotes"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceNotes))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DebtAllowanceNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[InstallmentOption] (String)"

#Region "Property [InstallmentOption] (String)"

    ''' <summary>
    ''' The Debtor's "Installment Option".<br/>
    ''' (Valid Values: <b>A</b>, <b>I</b>, <b>M</b>, <b>T</b>)
    ''' </summary>
    ''' <see cref="tblDebtor_InstallmentOption"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.InstallmentOption), MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' "A" is one of the mapped codes, so the designer shows "On Application Or Offer" as
            ' the formatted text.
            If Bootstrapper.IsDesignMode Then Return "A"

            ' This gives Nothing when no debtor is loaded. The formatted property then returns "",
            ' and the field is hidden in Read mode.
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_Formatted] (String)"

    ''' <summary>
    ''' The Debtor's "Installment Option".<br/>
    ''' <inheritdoc cref="Debtor_InstallmentOption"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_InstallmentOption"/>
    ''' <para/>
    ''' This property is a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_InstallmentOption"/>
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim rtn As String = ""
            ' When the override returns True, the mapping below is skipped entirely and rtn is
            ' returned as the override left it.
            If UserGetFormattedValue(NameOf(Debtor_InstallmentOption), rtn) = False Then
                ' Nothing, and any code outside A, I, M and T, both give an empty text. The
                ' descriptions are fixed English and are not passed through XperiosLanguage,
                ' unlike the labels.
                If Debtor_InstallmentOption Is Nothing Then
                    rtn = ""
                Else
                    Select Case Debtor_InstallmentOption
                        Case "A" : rtn = "On Application Or Offer"
                        Case "I" : rtn = "On Invoice"
                        Case "M" : rtn = "Monthly Installments"
                        Case "T" : rtn = "Termly Installments"
                        Case Else : rtn = ""
                    End Select
                End If
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_InstallmentOption"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_InstallmentOption), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_InstallmentOption"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_InstallmentOption))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_InstallmentOption = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_OnApplicationOrOffer] Visibility"

    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            ' Literal key for one installment option. By default the option is offered whatever
            ' code is stored in Debtor_InstallmentOption.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")

                Case CheckVisibilityEnum.ReturnFalse : Return False

                Case CheckVisibilityEnum.ReturnTrue : Return True

                Case CheckVisibilityEnum.UseDefault : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_OnInvoice] Visibility"

    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            ' Literal key; by default the option is shown regardless of the stored code.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")

                Case CheckVisibilityEnum.ReturnFalse : Return False

                Case CheckVisibilityEnum.ReturnTrue : Return True

                Case CheckVisibilityEnum.UseDefault : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_MonthlyInstallments] Visibility"

    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            ' Literal key; by default the option is shown regardless of the stored code.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")

                Case CheckVisibilityEnum.ReturnFalse : Return False

                Case CheckVisibilityEnum.ReturnTrue : Return True

                Case CheckVisibilityEnum.UseDefault : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_TermlyInstallments] Visibility"

    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            ' Literal key; by default the option is shown regardless of the stored code.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")

                Case CheckVisibilityEnum.ReturnFalse : Return False

                Case CheckVisibilityEnum.ReturnTrue : Return True

                Case CheckVisibilityEnum.UseDefault : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDSortCode] (String)"

#Region "Property [DDSortCode] (String)"

    ''' <summary>
    ''' The Debtor's "DDSort Code".
    ''' </summary>
    ''' <see cref="tblDebtor_DDSortCode"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDSortCode), MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' The placeholder is non-empty, so the field is visible in the designer in every mode.
            ' Its length is beyond the editor's MaxLength of 8, but it is only returned in design
            ' mode.
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"

            ' This gives Nothing when no debtor is loaded, and the field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

#End Region

#Region "Property [DDSortCode_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDSortCode"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDSortCode), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDSortCode_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDSortCode"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSortCode))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDSortCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDAccountNo] (String)"

#Region "Property [DDAccountNo] (String)"

    ''' <summary>
    ''' The Debtor's "DDAccount No".
    ''' </summary>
    ''' <see cref="tblDebtor_DDAccountNo"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDAccountNo), MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            ' The placeholder is non-empty, so the field is visible in the designer in every mode.
            ' Its length is beyond the editor's MaxLength of 8, but it is only returned in design
            ' mode.
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"

            ' This gives Nothing when no debtor is loaded, and the field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

#End Region

#Region "Property [DDAccountNo_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDAccountNo"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDAccountNo), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDAccountNo_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDAccountNo"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountNo))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDAccountNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDAccountName] (String)"

#Region "Property [DDAccountName] (String)"

    ''' <summary>
    ''' The Debtor's "DDAccount Name".
    ''' </summary>
    ''' <see cref="tblDebtor_DDAccountName"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDAccountName), MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            ' The placeholder is non-empty, so the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"

            ' This gives Nothing when no debtor is loaded, and the field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property

#End Region

#Region "Property [DDAccountName_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDAccountName"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDAccountName), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDAccountName_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDAccountName"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountName))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDAccountName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDAmount] (Decimal)"

#Region "Property [DDAmount] (Decimal)"

    ''' <summary>
    ''' The Debtor's "DDAmount".
    ''' </summary>
    ''' <see cref="tblDebtor_DDAmount"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDAmount))>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the Read-mode check does not hide the amount
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return 1

            ' With no debtor loaded the amount falls back to 0, the same as a stored zero. The
            ' Read-mode visibility check cannot tell the two apart, so both are hidden.
            Return If(Debtor_DebtorLK?.DDAmount, 0)
        End Get
    End Property

#End Region

#Region "Property [DDAmount_Formatted] (Decimal)"

    ''' <summary>
    ''' The Debtor's "DDAmount".
    ''' <para/>
    ''' <inheritdoc cref="Debtor_DDAmount"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_DDAmount"/>
    ''' <para/>
    ''' This property is simply a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_DDAmount"/>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim rtn As String = ""
            ' "{0:c}" formats with the thread's CurrentCulture, while the dates in this class use
            ' CurrentUICulture, so the two can differ when those cultures differ. For 1234.5 under
            ' en-GB the text is "£1,234.50". A zero amount prints as "£0.00", not as an empty
            ' string.
            If UserGetFormattedValue(NameOf(Debtor_DDAmount), rtn) = False Then rtn = String.Format("{0:c}", Debtor_DDAmount)
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [DDAmount_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDAmount"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDAmount), lbl) = False Then
                ' Here the language key and the default text are both "DDAmount".
                lbl = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDAmount_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDAmount"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAmount))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Emptiness for an amount means exactly 0. Negative amounts are shown.
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDAmount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDRef] (String)"

#Region "Property [DDRef] (String)"

    ''' <summary>
    ''' The Debtor's "DDRef".
    ''' </summary>
    ''' <see cref="tblDebtor_DDRef"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDRef), MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            ' The placeholder is non-empty, so the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"

            ' This gives Nothing when no debtor is loaded, and the field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property

#End Region

#Region "Property [DDRef_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDRef"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDRef), lbl) = False Then
                ' Here the language key and the default text are both "DDRef".
                lbl = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDRef_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDRef"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDRef))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDStartDate] (Date)"

#Region "Property [DDStartDate] (Date)"

    ''' <summary>
    ''' The Debtor's "DD Start Date".
    ''' </summary>
    ''' <see cref="tblDebtor_DDStartDate"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDStartDate))>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' Same design-mode placeholder as Debtor_DebtAllowanceDate. It is converted implicitly
            ' to Date and is never Nothing, so the field stays visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' This gives Nothing when no debtor is loaded. The formatted text is then "", and the
            ' field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property

#End Region

#Region "Property [DDStartDate_Formatted] (Date)"

    ''' <summary>
    ''' The Debtor's "DD Start Date".
    ''' <para/>
    ''' <inheritdoc cref="Debtor_DDStartDate"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_DDStartDate"/>
    ''' <para/>
    ''' This property is simply a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_DDStartDate"/>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue(NameOf(Debtor_DDStartDate), rtn) = False Then
                If Debtor_DDStartDate.HasValue Then
                    ' Same "dd-MMM-yy" pattern and UI culture as the debt allowance date. The
                    ' century is dropped, and a missing date leaves rtn empty.
                    rtn = Debtor_DDStartDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [DDStartDate_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDStartDate"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDStartDate), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDStartDate_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDStartDate"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDStartDate))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Emptiness for this date means no value at all, as for the other dates.
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDStartDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDNextPaymentDate] (Date)"

#Region "Property [DDNextPaymentDate] (Date)"

    ''' <summary>
    ''' The Debtor's "DDNext Payment Date".
    ''' </summary>
    ''' <see cref="tblDebtor_DDNextPaymentDate"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDNextPaymentDate))>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            ' Same design-mode placeholder as the other dates. Because it always has a value, the
            ' Read-mode check does not hide it.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' This gives Nothing when no debtor is loaded. The formatted text is then "", and the
            ' field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property

#End Region

#Region "Property [DDNextPaymentDate_Formatted] (Date)"

    ''' <summary>
    ''' The Debtor's "DDNext Payment Date".
    ''' <para/>
    ''' <inheritdoc cref="Debtor_DDNextPaymentDate"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_DDNextPaymentDate"/>
    ''' <para/>
    ''' This property is simply a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_DDNextPaymentDate"/>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue(NameOf(Debtor_DDNextPaymentDate), rtn) = False Then
                If Debtor_DDNextPaymentDate.HasValue Then
                    ' Same pattern and culture as the other dates; an empty date gives "".
                    rtn = Debtor_DDNextPaymentDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [DDNextPaymentDate_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDNextPaymentDate"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDNextPaymentDate), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDNextPaymentDate_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDNextPaymentDate"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDNextPaymentDate))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Emptiness for this date means no value at all, as for the other dates.
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDNextPaymentDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDSubmittedAmount] (Decimal)"

#Region "Property [DDSubmittedAmount] (Decimal)"

    ''' <summary>
    ''' The Debtor's "DDSubmitted Amount".
    ''' </summary>
    ''' <see cref="tblDebtor_DDSubmittedAmount"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDSubmittedAmount))>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the amount stays visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Same fallback to 0 as DDAmount when no debtor is loaded.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0)
        End Get
    End Property

#End Region

#Region "Property [DDSubmittedAmount_Formatted] (Decimal)"

    ''' <summary>
    ''' The Debtor's "DDSubmitted Amount".
    ''' <para/>
    ''' <inheritdoc cref="Debtor_DDSubmittedAmount"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_DDSubmittedAmount"/>
    ''' <para/>
    ''' This property is simply a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_DDSubmittedAmount"/>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim rtn As String = ""
            ' Currency format from CurrentCulture, as for DDAmount. A missing debtor gives 0,
            ' which still prints as a currency zero rather than empty.
            If UserGetFormattedValue(NameOf(Debtor_DDSubmittedAmount), rtn) = False Then rtn = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [DDSubmittedAmount_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDSubmittedAmount"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDSubmittedAmount), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDSubmittedAmount_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDSubmittedAmount"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSubmittedAmount))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Emptiness for this amount means exactly 0, as for DDAmount.
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDSubmittedAmount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDSubmittedDate] (Date)"

#Region "Property [DDSubmittedDate] (Date)"

    ''' <summary>
    ''' The Debtor's "DDSubmitted Date".
    ''' </summary>
    ''' <see cref="tblDebtor_DDSubmittedDate"/>
    <VSEditor(nameof(tblDebtor), nameof(tblDebtor.DDSubmittedDate))>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            ' Same design-mode placeholder as the other dates, converted implicitly to Date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' This gives Nothing when no debtor is loaded. The formatted text is then "", and the
            ' field is hidden in Read mode.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property

#End Region

#Region "Property [DDSubmittedDate_Formatted] (Date)"

    ''' <summary>
    ''' The Debtor's "DDSubmitted Date".
    ''' <para/>
    ''' <inheritdoc cref="Debtor_DDSubmittedDate"/>
    ''' </summary>
    ''' <remarks>
    ''' <inheritdoc cref="Debtor_DDSubmittedDate"/>
    ''' <para/>
    ''' This property is simply a formatted copy of the base property (no underscore).<br/>
    ''' </remarks>
    ''' <seealso cref="Debtor_DDSubmittedDate"/>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue(NameOf(Debtor_DDSubmittedDate), rtn) = False Then
                If Debtor_DDSubmittedDate.HasValue Then
                    ' Same pattern and culture as the other dates; an empty date gives "".
                    rtn = Debtor_DDSubmittedDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region "Property [DDSubmittedDate_Label] (String)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDSubmittedDate"/>
    ''' <para/>
    ''' Returns 'Label Dsc' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Debtor_DDSubmittedDate), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return lbl
        End Get
    End Property

#End Region

#Region "Property [DDSubmittedDate_Visible] (Boolean)"

    ''' <summary>
    ''' <inheritdoc cref="Debtor_DDSubmittedDate"/>
    ''' <para/>
    ''' Returns 'Visible' for the field. User overridable.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSubmittedDate))
                Case CheckVisibilityEnum.ReturnFalse : Return False
                Case CheckVisibilityEnum.ReturnTrue : Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Emptiness for this date means no value at all, as for the other dates.
                    If ViewMode = ViewModeEnum.Read Then
                        'In READ View Mode, check the field has a value. If not, we may have nothing to read...
                        If Debtor_DDSubmittedDate.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
