' Exposes read-only display properties for one debtor's ledger and contact details, read through
' the Debtor_DebtorLK record. Fields come in groups: a value property, plus a _Label caption and a
' _Visible flag for most fields, and a _Formatted text for the fields in the DebtorLK region. The
' _Formatted and _Visible getters re-read the value property on every call. As a result, the
' sample values returned while IsDesignMode is set pass through formatting and visibility in the
' same way live data does. Each derived getter first asks a User hook, keyed by the value
' property's name, and falls back to built-in defaults only when that hook returns False. The
' shared ViewMode decides contextual visibility.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "DebtorLK ****************************************************************"

#Region "GiftAidAgreementDate ****************************************************"

    ''' <summary>
    ''' VSEditor tags the property with its table and column. While IsDesignMode is set, the getter
    ''' returns a fixed sample in place of Debtor_DebtorLK. The string literal becomes a Date
    ''' through Visual Basic's implicit conversion, which compiles only when Option Strict is Off.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' The null-conditional read gives Nothing when Debtor_DebtorLK is Nothing, so the
            ' result is an empty Date? rather than an exception. Every caller in this file tests
            ' HasValue before using it.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the agreement date. It is empty when there is no date, unless
    ''' the hook supplies something.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result As String = ""

            ' UserGetFormattedValue gets the first chance to fill result. The built-in format
            ' below runs only when the hook returns False.
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", result) Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the abbreviated month name from
                    ' the current UI culture and a two-digit year. For example, the fifth day of
                    ' March in an English UI culture prints as 05-Mar followed by the year's last
                    ' two digits.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If

            Return result

        End Get
    End Property

    ''' <summary>
    ''' Builds the caption shown beside the value.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result As String = ""

            ' A caption from UserGetLabelDsc wins. Otherwise XperiosLanguage is asked for the key
            ' GiftAidAgreementDate, with the English caption passed as the second argument.
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", result) Then
                result = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If

            Return result

        End Get
    End Property

    ''' <summary>
    ''' Turns the visibility decision for this key into a Boolean.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            ' The forced values win outright, ShowContextual defers to the view mode and the data,
            ' and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    ' In Viewing mode an absent date is hidden, so a read-only screen shows no
                    ' blank row for it. In every other mode the field is shown even without a
                    ' value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Debtor_GiftAidAgreementDate.HasValue Then
                            Return True
                        Else
                            Return False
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

#Region "LastPaymentReminder ******************************************************"

    ''' <summary>
    ''' Follows the same pattern as the agreement date. It returns a sample while IsDesignMode is
    ''' set, and otherwise the reminder date, or Nothing when no record is present.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim result As String = ""

            ' The hook result takes precedence. With no reminder date and no hook text, the empty
            ' string is returned.
            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", result) Then
                If Debtor_LastPaymentReminder.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", result) Then
                ' The language key is the bare column name, not the Debtor_-prefixed key that is
                ' passed to the User hooks.
                result = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                ' Worked case: under ShowContextual with no reminder date, Viewing mode returns
                ' False, while the same data in any non-Viewing mode returns True.
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Debtor_LastPaymentReminder.HasValue Then
                            Return True
                        Else
                            Return False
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

#Region "OutstandingBalance ******************************************************"

    ''' <summary>
    ''' The balance is a plain Decimal, so the design sample of 1 needs no conversion.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If

            ' If(..., 0D) turns a missing record into a zero balance. The property is therefore
            ' never Nothing, and the Viewing-mode test below sees 0.
            Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim result As String = ""

            If Not UserGetFormattedValue("Debtor_OutstandingBalance", result) Then
                ' Without a format provider, {0:c} uses the thread's current culture, not the UI
                ' culture that the date fields use. For example, 1234.5 becomes £1,234.50 under
                ' en-GB and $1,234.50 under en-US.
                result = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_OutstandingBalance", result) Then
                result = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' The contextual rule tests for zero, not for presence. A balance of 0 is
                        ' hidden in Viewing mode, while a negative balance such as -10 is still
                        ' shown.
                        If Debtor_OutstandingBalance = 0 Then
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

#Region "ScheduledPayments *******************************************************"

    ''' <summary>
    ''' The scheduled amount is displayed as currency, like the outstanding balance.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If

            Return Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim result As String = ""

            If Not UserGetFormattedValue("Debtor_ScheduledPayments", result) Then
                ' This follows the same currency rule as the balance. For example, the design
                ' sample of 1 prints as £1.00 under en-GB.
                result = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_ScheduledPayments", result) Then
                ' The English fallback caption applies only when both the hook and the language
                ' lookup leave it in place.
                result = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' Zero scheduled payments hide the field in Viewing mode only. Any
                        ' non-zero amount, positive or negative, shows it.
                        If Debtor_ScheduledPayments = 0 Then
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

#Region "LastInvoiceDate **********************************************************"

    ''' <summary>
    ''' Holds the date of the most recent invoice, or Nothing when Debtor_DebtorLK is Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim result As String = ""

            ' The hook is asked first. The default date text follows the same dd-MMM-yy rule as
            ' the other date fields and stays empty when HasValue is False.
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", result) Then
                If Debtor_LastInvoiceDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", result) Then
                ' The label key LastInvoiceDate is looked up through XperiosLanguage when no hook
                ' caption exists.
                result = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    ' Presence of a date, not its value, decides visibility here, so any date at
                    ' all shows the field in Viewing mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Debtor_LastInvoiceDate.HasValue Then
                            Return True
                        Else
                            Return False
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

#Region "LastPaymentDate *********************************************************"

    ''' <summary>
    ''' Holds the date of the most recent payment, with the same design-mode sample and null
    ''' handling as the other dates.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim result As String = ""

            If Not UserGetFormattedValue("Debtor_LastPaymentDate", result) Then
                ' The date is formatted only when it has a value. Otherwise result keeps its
                ' initial empty string.
                If Debtor_LastPaymentDate.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_LastPaymentDate", result) Then
                ' The caption fallback is keyed LastPaymentDate.
                result = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    ' Viewing mode with no payment date hides the field. Editing or any other mode
                    ' shows it regardless.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Debtor_LastPaymentDate.HasValue Then
                            Return True
                        Else
                            Return False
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

#Region "LastCardPaymentStatus ***************************************************"

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes that the formatted getter recognises. The
    ''' design sample is the code that formats as Card Expired.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If IsDesignMode Then
                Return "E"
            End If

            ' This is Nothing when Debtor_DebtorLK is Nothing. Both the formatted and the
            ' visibility getters handle that case.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim result As String = ""

            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", result) Then
                ' Nothing is checked first and gives empty text. Select Case then maps each known
                ' letter to a fixed English caption; for example, F gives Failed.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    result = ""
                Else

                    Select Case Debtor_LastCardPaymentStatus
                        Case "E"
                            result = "Card Expired"

                        Case "F"
                            result = "Failed"

                        Case "P"
                            result = "Pending"

                        Case "S"
                            result = "Successful"

                        Case "X"
                            result = "Error In Process"

                        ' Any unrecognised code, including the empty string, gives empty text
                        ' rather than showing the raw letter.
                        Case Else
                            result = ""
                    End Select

                End If
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", result) Then
                ' Only the label goes through XperiosLanguage. The status captions above are fixed
                ' strings.
                result = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' In Visual Basic, comparing a string with "" also matches Nothing, so a
                        ' missing status and an empty status both hide the field in Viewing mode.
                        ' An unrecognised letter such as Q still shows, with empty formatted text.
                        If Debtor_LastCardPaymentStatus = "" Then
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

#Region "LastCardPaymentStatus_CardExpired"
    ''' <summary>
    ''' These per-status flags follow their own keys. Under ShowContextual each returns True
    ''' whatever the current status letter or view mode, so only HideForced or an unrecognised enum
    ''' value hides one.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LastCardPaymentStatus_Failed"
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            ' The hook is keyed by Debtor_LastCardPaymentStatus_Failed, not by the caption text
            ' Failed.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "LastCardPaymentStatus_Pending"
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            ' The Pending flag does not depend on whether the current status is P.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LastCardPaymentStatus_Successful"
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            ' The Successful flag does not depend on whether the current status is S.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LastCardPaymentStatus_ErrorInProcess"
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            ' The key ErrorInProcess pairs with the X code in the formatted getter. As with its
            ' siblings, the status value itself is not consulted.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

#End Region

#Region "ContactLK ***************************************************************"

#Region "ContactName *************************************************************"

    ''' <summary>
    ''' VSEditor tags the contact fields with tblContact, but they are read through Debtor_DebtorLK
    ''' like the ledger fields. Each returns a parenthesised sample string while IsDesignMode is set
    ''' and has no _Formatted variant.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If IsDesignMode Then
                Return "(ContactName Value)"
            End If

            ' The result is Nothing when Debtor_DebtorLK is Nothing.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_ContactName", result) Then
                result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' Because = "" also matches Nothing, a name that is missing or empty is
                        ' hidden in Viewing mode.
                        If Debtor_ContactName = "" Then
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

#Region "Individual **************************************************************"

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If IsDesignMode Then
                ' The design sample is False, which the visibility rule below still shows.
                Return False
            End If

            Return Debtor_DebtorLK?.Individual
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_Individual", result) Then
                result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                ' Both ViewMode branches return True, so ShowContextual always shows this flag.
                ' Unlike the string and number fields, a False value does not hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ContactCategory *********************************************************"

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If IsDesignMode Then
                ' The design sample is a non-zero category, so the field stays visible in a
                ' designer under ShowContextual.
                Return 1
            End If

            Return Debtor_DebtorLK?.ContactCategory


        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_ContactCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' In Viewing mode, a category of 0 is hidden and any other number, such as
                        ' 3, is shown.
                        If Debtor_ContactCategory = 0 Then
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

#Region "Title ********************************************************************"

    ''' <summary>
    ''' MaxLength:=10 in the attribute records the title column's width. The value is read as-is
    ''' from Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If IsDesignMode Then
                Return "(Title Value)"
            End If

            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_Title", result) Then
                result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' An empty or missing title is hidden in Viewing mode, and every other
                        ' mode shows it.
                        If Debtor_Title = "" Then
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

#Region "Forename ****************************************************************"

    ''' <summary>
    ''' The property, hook key and language key all use FirstName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' Under ShowContextual in Viewing mode, a first name of Nothing or ""
                        ' returns False.
                        If Debtor_FirstName = "" Then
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

#Region "LastName *****************************************************************"

    ''' <summary>
    ''' MaxLength:=30, the same width as the first name; the value is read from Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If IsDesignMode Then
                Return "(LastName Value)"
            End If

            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return result

        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowForced
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.HideForced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowContextual
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' A missing or empty last name hides only in Viewing mode. Forced values
                        ' from the hook override this either way.
                        If Debtor_LastName = "" Then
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

#Region "AddressLine1 *************************************************************"

    ''' <summary>
    ''' Reads the first address line from Debtor_DebtorLK. The attribute declares a maximum length
    ''' of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Debtor_AddressLine1", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return result

        End Get
    End Property

#End Region

#End Region

End Class
