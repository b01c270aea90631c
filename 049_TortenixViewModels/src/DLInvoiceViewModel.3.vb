' Exposes debtor and contact details from the invoice's debtor lookup record to the user interface
' as read-only, bindable properties. Most fields come as a group: the raw value, sometimes a
' _Formatted string, a _Label caption and a _Visible flag. Each raw value reads Debtor_DebtorLK on
' every call, so it follows whatever record that lookup currently returns. Labels, formatting and
' visibility first ask the user-code hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to built-in defaults only when the hook does not supply
' an answer. In design mode the value getters return placeholders and never touch the lookup.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Turns the single-letter status code into display text. Debtor_DebtorStatus is read only when
    ''' the formatting hook returns False.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            ' Starts empty so that a hook that returns True without setting a value still yields a
            ' string.
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", result) Then
                ' Only "C", "H" and "N" are mapped. The match is exact and case-sensitive under
                ' the default Option Compare Binary, so "c" falls to Case Else.
                Select Case Me.Debtor_DebtorStatus
                    Case "C"
                        result = "Closed"
                    Case "H"
                        result = "Held"
                    Case "N"
                        result = "Normal"
                    ' Unknown, empty or Nothing codes all format as an empty string rather than
                    ' echoing the raw code.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The default caption comes from EnsembleViewModel.GetTextString with key "DebtorStatus".
    ''' Every other label in this file uses dbTextItemsViewModel, so changing one text source does
    ''' not affect this label.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtorStatus", result) Then
                result = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Three-way visibility: the hook can force the field hidden or visible. AutoSetting hides it
    ''' only in Display mode and only when it has no value. Edit modes always show it so the user
    ''' can see the field.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            ' The hook is keyed by the full property-style name, "Debtor_DebtorStatus", not the
            ' database column name.
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' VB string comparison treats Nothing as equal to "", so a missing
                            ' lookup record (value Nothing) and an empty status both hide the
                            ' field in Display mode.
                            Return Me.Debtor_DebtorStatus <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only if the hook returns an enum value not handled above. Such a field is
            ' hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to table tblDebtor, column DebtAllowance. This
    ''' read-only property has no setter, so the value can only change through the lookup record.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            ' Design mode returns a fixed value so a designer can render the form without a live
            ' lookup record.
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            ' The lookup is read once into a local, so the null check and the field read use the
            ' same record instance.
            Dim LKRec = Me.Debtor_DebtorLK
            ' With no debtor record this Boolean reports False, which cannot be told apart from a
            ' real False.
            If LKRec Is Nothing Then Return False

            Return LKRec.DebtAllowance

        End Get
    End Property

    ''' <summary>
    ''' The default caption is looked up under key "DebtAllowance". "Debt Allowance" is the fallback
    ''' text passed to GetTextString.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowance_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowance", result) Then
                result = dbTextItemsViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean, both ViewMode branches return True. Under AutoSetting the checkbox
    ''' therefore shows even when False, because False is a meaningful value and not an empty one.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date: Nothing means either no lookup record or no date stored on it.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' The placeholder date is parsed by CDate under the current culture.
                Return CDate("01-Jan-2000")
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            ' Return Nothing from a Date? property gives an empty nullable, so HasValue is False
            ' downstream.
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DebtAllowanceDate

        End Get
    End Property

    ''' <summary>
    ''' Formats the date as day-month-short year. For example, the design-mode value of 1 January
    ''' 2000 becomes "01-Jan-00" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim result As String = ""
            ' A True result from the hook skips the built-in format entirely, even when the date
            ' is empty.
            If Not Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", result) Then
                ' Without a value the result stays "", so an absent date shows as blank rather
                ' than as a default date.
                If Me.Debtor_DebtAllowanceDate.HasValue Then
                    ' Uses CurrentUICulture, not CurrentCulture, so month abbreviations follow the
                    ' interface language. Debtor_DebtAllowanceDate is evaluated a second time
                    ' here, which reads the lookup again.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", result) Then
                result = dbTextItemsViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In Display mode the field shows only when the date has a value, the nullable counterpart of
    ''' the empty-string test used for text fields.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            Return Me.Debtor_DebtAllowanceDate.HasValue
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes of up to 4000 characters per the attribute. The getter itself does not
    ''' enforce the length.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            ' Returns Nothing, not "", when there is no record. Callers that concatenate or
            ' measure the string must allow for Nothing.
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DebtAllowanceNotes

        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) Then
                result = dbTextItemsViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' An absent record or empty notes both compare equal to "" and hide
                            ' the field in Display mode.
                            Return Me.Debtor_DebtAllowanceNotes <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sort code, limited to 8 characters by the attribute, read straight from the lookup with no
    ''' formatting property of its own.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDSortCode Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DDSortCode

        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDSortCode", result) Then
                ' The fallback caption is "DDSort Code", exactly as given. A translated or
                ' overridden text from dbTextItemsViewModel or the label hook replaces it.
                result = dbTextItemsViewModel.GetTextString("DDSortCode", "DDSort Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' An empty or absent sort code hides the field only when ViewMode is
                            ' Display.
                            Return Me.Debtor_DDSortCode <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Account number, limited to 8 characters, stored and returned as a string, so leading zeros
    ''' are preserved.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountNo Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            ' Returned as stored. No masking or trimming happens here.
            Return LKRec.DDAccountNo

        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountNo", result) Then
                result = dbTextItemsViewModel.GetTextString("DDAccountNo", "DDAccount No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Display-mode visibility depends on a non-empty account number, using
                            ' the same Nothing-equals-"" comparison.
                            Return Me.Debtor_DDAccountNo <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Account name, limited to 60 characters by the attribute.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountName Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DDAccountName

        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountName", result) Then
                ' The fallback caption key is "DDAccountName".
                result = dbTextItemsViewModel.GetTextString("DDAccountName", "DDAccount Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Hidden in Display mode when the account name is empty or there is no
                            ' lookup record.
                            Return Me.Debtor_DDAccountName <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount: unlike the string getters, the missing-record path cannot produce Nothing as
    ''' a value.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode placeholder is 1, so a currency preview renders a non-zero
                ' amount.
                Return 1
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            ' Return Nothing in a Decimal property yields 0D, so a missing record is
            ' indistinguishable from a zero amount.
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DDAmount

        End Get
    End Property

    ''' <summary>
    ''' Always produces text, even for 0, because a Decimal has no empty state. With no record the
    ''' output is the currency form of zero.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DDAmount", result) Then
                ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture
                ' used for the dates in this file. For example, 12.5 under en-GB becomes "£12.50".
                result = String.Format("{0:c}", Me.Debtor_DDAmount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAmount", result) Then
                result = dbTextItemsViewModel.GetTextString("DDAmount", "DDAmount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' In Display mode a zero amount, including the missing-record case,
                            ' hides the field.
                            Return Me.Debtor_DDAmount <> 0
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reference text of up to 50 characters per the attribute.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDRef Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DDRef

        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDRef", result) Then
                ' Key and fallback are both "DDRef", so without a stored text item the raw key is
                ' shown as the caption.
                result = dbTextItemsViewModel.GetTextString("DDRef", "DDRef")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' An empty reference hides the field in Display mode. Other modes
                            ' always show it.
                            Return Me.Debtor_DDRef <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Start date, nullable for the same reasons as the allowance date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            ' No lookup record gives an empty Date?, which both the formatter and the visibility
            ' check treat as absent.
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.DDStartDate

        End Get
    End Property

    ''' <summary>
    ''' Same day-month-short-year pattern as the other dates in this file, so all dates in this view
    ''' format consistently.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DDStartDate", result) Then
                If Me.Debtor_DDStartDate.HasValue Then
                    ' Formats with CurrentUICulture, so month names follow the interface language
                    ' rather than regional settings.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDStartDate", result) Then
                result = dbTextItemsViewModel.GetTextString("DDStartDate", "DDStart Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Visible in Display mode only when a start date is present.
                            Return Me.Debtor_DDStartDate.HasValue
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The agreement date is read from the same debtor lookup record as the direct-debit fields.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            ' Missing record gives an empty date, not a default such as DateTime.MinValue.
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.GiftAidAgreementDate

        End Get
    End Property

    ''' <summary>
    ''' Blank when no date is present. Otherwise dd-MMM-yy, e.g. "01-Jan-00" for the design-mode
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", result) Then
                If Me.Debtor_GiftAidAgreementDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", result) Then
                ' The fallback caption "Gift Aid Agreement Date" is used only when both the label
                ' hook and the text lookup give nothing else.
                result = dbTextItemsViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' In Display mode the field shows only when the agreement date has a
                            ' value.
                            Return Me.Debtor_GiftAidAgreementDate.HasValue
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Although the attribute names table tblContact, the value still comes from Debtor_DebtorLK.
    ''' The lookup record carries contact columns as well as debtor columns.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            ' Up to 100 characters per the attribute. It is returned unchanged, and Nothing when
            ' there is no record.
            Return LKRec.ContactName

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ContactName", result) Then
                result = dbTextItemsViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' An empty or missing contact name hides the field in Display mode.
                            Return Me.Debtor_ContactName <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean contact flag. As with DebtAllowance, a missing record and a stored False both read
    ''' as False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return False

            ' The flag is passed through directly, with no conversion or default beyond the
            ' missing-record case.
            Return LKRec.Individual

        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Individual", result) Then
                result = dbTextItemsViewModel.GetTextString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so under AutoSetting this flag is always shown, whatever
    ''' its value.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer category. Design mode returns 1 so the designer shows a non-zero value.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            ' Return Nothing in an Integer property yields 0, the same value the visibility check
            ' treats as empty.
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.ContactCategory

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ContactCategory", result) Then
                result = dbTextItemsViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Category 0, whether stored or from a missing record, hides the field
                            ' in Display mode.
                            Return Me.Debtor_ContactCategory <> 0
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title, limited to 10 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.Title

        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Title", result) Then
                result = dbTextItemsViewModel.GetTextString("Title", "Title")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' An empty or missing title hides the field in Display mode.
                            Return Me.Debtor_Title <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First name, limited to 30 characters. It is returned as stored with no trimming.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.FirstName

        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_FirstName", result) Then
                result = dbTextItemsViewModel.GetTextString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Display-mode visibility depends only on this field being non-empty,
                            ' independent of LastName.
                            Return Me.Debtor_FirstName <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Last name, limited to 30 characters. It follows the same read path and missing-record rule
    ''' as FirstName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.LastName

        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_LastName", result) Then
                result = dbTextItemsViewModel.GetTextString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' An empty or missing last name hides the field in Display mode.
                            Return Me.Debtor_LastName <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First address line, up to 50 characters per the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.AddressLine1

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AddressLine1", result) Then
                result = dbTextItemsViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            Return Me.Debtor_AddressLine1 <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second address line, also up to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.AddressLine2

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AddressLine2", result) Then
                result = dbTextItemsViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.hidden
                    Return False
                Case CheckVisibilityEnum.visible
                    Return True
                Case CheckVisibilityEnum.AutoSetting
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Hidden in Display mode when empty, independently of AddressLine1.
                            Return Me.Debtor_AddressLine2 <> ""
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town, up to 50 characters per the attribute. It returns the design-mode placeholder or the
    ''' lookup's value, and Nothing without a record.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            End If

            Dim LKRec = Me.Debtor_DebtorLK
            If LKRec Is Nothing Then Return Nothing

            Return LKRec.Town

        End Get
    End Property

    ''' <summary>
    ''' The default caption key and fallback text are both "Town". Either the label hook or a stored
    ''' text item can override it.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Town", result) Then
                result = dbTextItemsViewModel.GetTextString("Town", "Town")
            End If
            Return result
        End Get
    End Property

End Class
