' Exposes the debtor fields of a receipt as read-only display properties, each read through
' Debtor_DebtorLK so that a missing debtor yields Nothing, zero or False instead of an error. Each
' field follows one pattern: a value property, sometimes a _Formatted text, a _Label and, for most
' fields, a _Visible flag. The formatted, label and visibility properties first ask a user hook
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and use built-in behaviour
' only when the hook declines. In design mode the value properties return fixed sample values
' without touching the debtor, and under Auto the visibility depends on ViewMode.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLReceiptViewModel
    Inherits ContactLedgerViewModel

#Region "Debtor_GiftAidAgreementDate (12)"
    ''' <summary>
    ''' Ties the property to column GiftAidAgreementDate of tblDebtor; the property has no setter,
    ''' so the value can only change through the debtor object.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
          ' In design mode a fixed sample string is returned and converted to Date, so the
          ' designer shows a filled field without a loaded debtor.
          If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000" : Exit Property
            ' The null-conditional read gives Nothing when Debtor_DebtorLK is Nothing, so no
            ' debtor and a debtor without this date look the same to the properties below.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String ' Read Only
        Get
            ' formatted_value starts empty and is passed to the hook.
            Dim formatted_value As String = ""
            ' When UserGetFormattedValue returns True, whatever formatted_value holds after the
            ' call is returned unchanged and the built-in date format is skipped.
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", formatted_value) = False Then
                With Debtor_GiftAidAgreementDate
                    ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation of the
                    ' current UI culture and a two-digit year. With no date the text stays empty
                    ' rather than showing a default date.
                    If .HasValue Then formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End With
            End If
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim label_dsc As String = ""
            ' Without a hook label, the text is looked up under the unprefixed key
            ' GiftAidAgreementDate, with the English wording passed as the default.
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            ' The hook decides first: Hide and Show are final, Auto falls through to the built-in
            ' rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_GiftAidAgreementDate
                        ' Only table view looks at the value; every other view mode shows the
                        ' field whatever it holds.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' An empty date hides the field in table view, which includes the case
                            ' where no debtor is loaded.
                            If Not .HasValue Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastPaymentReminder (13)"
    ''' <summary>
    ''' Same pattern as the gift aid date: a nullable date taken from tblDebtor column
    ''' LastPaymentReminder.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
          If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000" : Exit Property
            ' Debtor_DebtorLK is read on every access with nothing cached, so the value follows
            ' whichever debtor object is current at the time.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String ' Read Only
        Get
            Dim formatted_value As String = ""
            ' A True result from the hook returns its text as is, even if that text is empty.
            If UserGetFormattedValue("Debtor_LastPaymentReminder", formatted_value) = False Then
                With Debtor_LastPaymentReminder
                    ' The property is read once for the HasValue test and again inside
                    ' String.Format, so both reads go through Debtor_DebtorLK.
                    If .HasValue Then formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End With
            End If
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim label_dsc As String = ""
            ' The fallback key LastPaymentReminder is shared with any other view model that asks
            ' XperiosLanguage for the same key.
            If UserGetLabelDsc("Debtor_LastPaymentReminder", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            ' Hide and Show from the hook override the value check below.
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_LastPaymentReminder
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' A reminder date of Nothing hides the field in table view.
                            If Not .HasValue Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_OutstandingBalance (14)"
    ''' <summary>
    ''' Non-nullable Decimal, unlike the date fields, so there is no empty state to show.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
          ' The design-time sample is 1, a non-zero amount, so the table-view rule below would
          ' show the field.
          If Bootstrapper.IsDesignMode = True Then Return 1 : Exit Property
            ' If() turns a missing debtor into 0D, so a missing debtor and a real zero balance
            ' look identical to the formatting and visibility code.
            Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String ' Read Only
        Get
            Dim formatted_value As String = ""
            ' The {0:c} format uses the thread's current culture rather than the UI culture used
            ' by the dates; for example 1234.5 under en-GB gives £1,234.50. A zero balance still
            ' formats as an amount, not as empty text.
            If UserGetFormattedValue("Debtor_OutstandingBalance", formatted_value) = False Then formatted_value = String.Format("{0:c}", Debtor_OutstandingBalance)
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            ' Hook keys use the prefixed property name, while the label lookup uses the bare field
            ' name.
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_OutstandingBalance
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' Decimal equality ignores scale, so 0.00 counts as zero and hides the
                            ' field in table view just as 0 does.
                            If .Equals(0D) Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ScheduledPayments (15)"
    ''' <summary>
    ''' Read from tblDebtor column ScheduledPayments in the same way as the outstanding balance.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
          If Bootstrapper.IsDesignMode = True Then Return 1 : Exit Property
            ' The value is never Nothing, because absent data becomes 0D.
            Return If(Debtor_DebtorLK?.ScheduledPayments, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String ' Read Only
        Get
            Dim formatted_value As String = ""
            ' Currency text is produced even for zero, so an empty string here can only come from
            ' the hook.
            If UserGetFormattedValue("Debtor_ScheduledPayments", formatted_value) = False Then formatted_value = String.Format("{0:c}", Debtor_ScheduledPayments)
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim label_dsc As String = ""
            ' The English default applies only when the language store has no entry for
            ' ScheduledPayments.
            If UserGetLabelDsc("Debtor_ScheduledPayments", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_ScheduledPayments
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' A scheduled amount of zero hides the field only in table view; in
                            ' new or edit view the zero still shows as a formatted amount.
                            If .Equals(0D) Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastInvoiceDate (16)"
    ''' <summary>
    ''' Nullable date from tblDebtor column LastInvoiceDate, handled like the other dates.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
          If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000" : Exit Property
            ' Returns Nothing both when the debtor is missing and when it has no invoice date.
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String ' Read Only
        Get
            Dim formatted_value As String = ""
            If UserGetFormattedValue("Debtor_LastInvoiceDate", formatted_value) = False Then
                With Debtor_LastInvoiceDate
                    ' Uses the UI culture, so the month abbreviation follows the user's interface
                    ' language.
                    If .HasValue Then formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End With
            End If
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_LastInvoiceDate", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            ' The hook is asked on every read of this property, and its result is not stored.
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_LastInvoiceDate
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' No invoice date hides the field in table view.
                            If Not .HasValue Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastPaymentDate (17)"
    ''' <summary>
    ''' Nullable date from tblDebtor column LastPaymentDate, handled like the other dates.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
          If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000" : Exit Property
            ' Nothing comes back when Debtor_DebtorLK is Nothing.
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String ' Read Only
        Get
            Dim formatted_value As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentDate", formatted_value) = False Then
                With Debtor_LastPaymentDate
                    ' Empty text is returned when there is no date, so a blank cell rather than a
                    ' placeholder date is shown.
                    If .HasValue Then formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End With
            End If
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentDate", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            ' Any value other than Hide, Show or Auto falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_LastPaymentDate
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' Table view hides the field when there is no payment date.
                            If Not .HasValue Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastCardPaymentStatus (18)"
    ''' <summary>
    ''' A one-character status code from tblDebtor, as the MaxLength of 1 records.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
          ' The design sample E matches the first mapped status, so the designer shows the text
          ' Card Expired.
          If Bootstrapper.IsDesignMode = True Then Return "E" : Exit Property
            ' The raw code is returned unmapped; readable text comes only from the _Formatted
            ' property.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String  ' Read Only
        Get
            Dim formatted_value As String = ""
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", formatted_value) = False Then
                ' Each Case returns directly, so the built-in mapping never reaches the final
                ' Return.
                Select Case Debtor_LastCardPaymentStatus
                    ' In Visual Basic string comparison Nothing equals the empty string, so this
                    ' case catches both a missing status and an empty one.
                    Case Nothing : Return ""
                    ' Each code maps to fixed English text that does not go through
                    ' XperiosLanguage, unlike the label.
                    Case "E" : Return "Card Expired"
                    Case "F" : Return "Failed"
                    Case "P" : Return "Pending"
                    Case "S" : Return "Successful"
                    Case "X" : Return "Error In Process"
                    ' Any code outside E, F, P, S and X gives empty text rather than the raw code.
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when the hook returned True, carrying the hook's text.
            Return formatted_value
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim label_dsc As String = ""
            ' The label is localised, but the status texts above are not.
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' The comparison with "" is also True for Nothing, so a missing debtor or
                        ' missing status hides the field in table view.
                        If Debtor_LastCardPaymentStatus = "" Then Return False Else Return True
                    Else 'New/Edit
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each status value has its own hook key, so a hook can hide one option such as CardExpired
    ''' and leave the others.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto this flag ignores both ViewMode and the current status and is
                    ' always shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the CardExpired flag, keyed on the Failed suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed on the Pending suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed on the Successful suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed on the ErrorInProcess suffix, which matches the X code's text without
    ''' spaces.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ContactName (20)"
    ''' <summary>
    ''' This and the following fields name tblContact as their table, yet are read from the same
    ''' Debtor_DebtorLK object as the tblDebtor fields.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
          If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)" : Exit Property
            ' The raw string, possibly Nothing, is the display value; it has no separate
            ' formatting step.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim label_dsc As String = ""
            ' The fallback key ContactName has no Debtor_ prefix, so it resolves to the same text
            ' as any other ContactName label.
            If UserGetLabelDsc("Debtor_ContactName", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' A Nothing or empty name hides the field in table view.
                        If Debtor_ContactName = "" Then Return False Else Return True
                    Else 'New/Edit
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Individual (51)"
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
          ' The design sample False is the same value a missing debtor gives.
          If Bootstrapper.IsDesignMode = True Then Return False : Exit Property
            ' If() maps a missing debtor to False, so an absent debtor reads as not individual.
            Return If(Debtor_DebtorLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_Individual", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True, so under Auto this flag shows in every view mode;
                    ' a Boolean has no empty state for table view to hide.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        Return True
                    Else 'New/Edit
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_ContactCategory (53)"
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
          If Bootstrapper.IsDesignMode = True Then Return 1 : Exit Property
            ' A missing debtor becomes category 0.
            Return If(Debtor_DebtorLK?.ContactCategory, 0)
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Debtor_ContactCategory
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                            ' Equals compares the Integer with a boxed 0, so category 0, which
                            ' also results from no debtor, hides the field in table view.
                            If .Equals(0) Then Return False Else Return True
                        Else 'New/Edit
                            Return True
                        End If
                    End With
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Title (100)"
    ''' <summary>
    ''' MaxLength 10 is recorded only on the attribute; this getter neither trims nor checks the
    ''' length.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
          If Bootstrapper.IsDesignMode = True Then Return "(Title Value)" : Exit Property
            ' Nothing is returned when no debtor is loaded.
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_Title", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("Title", "Title")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' An empty or Nothing title hides the field in table view.
                        If Debtor_Title = "" Then Return False Else Return True
                    Else 'New/Edit
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_FirstName (52)"
    ''' <summary>
    ''' String from tblContact column FirstName, recorded with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
          ' The sample text contains the field name, so each design-time field is easy to tell
          ' apart.
          If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)" : Exit Property
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_FirstName", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' Same empty-string rule as the other text fields: Nothing and "" both
                        ' hide the field in table view.
                        If Debtor_FirstName = "" Then Return False Else Return True
                    Else 'New/Edit
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_LastName (55)"
    ''' <summary>
    ''' String from tblContact column LastName, recorded with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
          If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)" : Exit Property
            ' Read straight from the debtor object with no trimming or case change.
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_LastName", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return label_dsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' A blank last name hides the field in table view; new and edit views
                        ' always show it.
                        If Debtor_LastName = "" Then Return False Else Return True
                    Else 'New/Edit
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_AddressLine1 (57)"
    ''' <summary>
    ''' String from tblContact column AddressLine1, recorded with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
          ' The design-time sample follows the same pattern as the other text fields.
          If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)" : Exit Property
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim label_dsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", label_dsc) = False Then label_dsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return label_dsc
        End Get
    End Property

#End Region

End Class
