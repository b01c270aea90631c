' Exposes read-only debtor and contact fields of the record in Debtor_DebtorLK to the view,
' grouped per field as a raw value, a display string, a label and a visibility flag. Every value
' getter returns a fixed sample when Bootstrapper.IsDesignMode is set, and otherwise reads
' Debtor_DebtorLK with null-conditional access. A missing record therefore gives Nothing for dates
' and strings, and zero or False for numbers and flags. The formatted, label and visibility
' getters first ask the hooks UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility,
' keyed by the property name without its suffix, and use built-in rules only when the hook
' declines. Nothing is cached, so each read recomputes from the current record, ViewMode and
' hooks.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.Database
Imports Tortenix.Xperios.DataProxy.Database.SQLite
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XEvents
Imports System.ComponentModel
Imports System.Threading


Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Derived Properties - Debtor"
    ''' <summary>
    ''' The hook's answer wins: Hide gives False and Show gives True. With no answer (Notspecified)
    ''' and ViewMode 0, the field shows only if Debtor_DDRef holds text. VB's = treats Nothing as
    ''' equal to "", so a null reference is hidden as well. Any other ViewMode shows the field
    ''' regardless of its content. An enum value other than the three handled ones falls to Case
    ''' Else and hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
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
    ''' <summary>
    ''' The attribute pairs this property with table tblDebtor and column DDStartDate, but the
    ''' getter itself reads only the Debtor_DebtorLK object.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal with the current culture's date rules, and the result
                ' is used only as the design-mode sample.
                Return CDate("01-Jan-2000")
            Else
                ' ?. yields Nothing when Debtor_DebtorLK is Nothing, so the Date? is simply empty
                ' instead of throwing.
                Return Debtor_DebtorLK?.DDStartDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            ' A True return means the hook supplied the text, and it is returned unchanged. On
            ' False the default format applies, and a date without a value leaves the empty
            ' string.
            If Not UserGetFormattedValue("Debtor_DDStartDate", result) Then
                If Debtor_DDStartDate.HasValue Then
                    ' dd-MMM-yy gives a two-digit day, the culture's abbreviated month name and a
                    ' two-digit year, joined by hyphens. CurrentUICulture is passed explicitly, so
                    ' month names follow the UI language rather than the formatting culture.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim result As String = ""
            ' The override key keeps the Debtor_ prefix, while the language lookup uses the bare
            ' column name DDStartDate, with "DDStart Date" passed as the default text.
            If Not UserGetLabelDsc("Debtor_DDStartDate", result) Then
                result = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified in ViewMode 0, a date without a value is hidden. The value is Nothing
    ''' whenever Debtor_DebtorLK is Nothing, so a missing record hides the field too. The
    ''' design-mode sample has a value and keeps it visible.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Debtor_DDStartDate.HasValue Then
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
    ''' Reads DDNextPaymentDate from the same Debtor_DebtorLK object as the other tblDebtor fields,
    ''' with the same design-mode sample date.
    ''' </summary>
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
            Dim result As String = ""
            ' Only the Boolean return decides. A hook that returns True with empty text yields an
            ' empty display even when the date has a value.
            If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", result) Then
                If Debtor_DDNextPaymentDate.HasValue Then
                    ' Passing the Date? straight to String.Format works because a Date? with a
                    ' value boxes to a plain Date, so the pattern applies. The HasValue check
                    ' above keeps Nothing from reaching it.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim result As String = ""
            ' Nothing is cached here, so each read asks the label hook and then the language table
            ' again.
            If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", result) Then
                result = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any ViewMode other than 0 shows the field even when the date is empty, so
                    ' the view must cope with an empty formatted string.
                    If ViewMode = 0 Then
                        If Not Debtor_DDNextPaymentDate.HasValue Then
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
    ''' If(..., 0D) turns a missing record into 0, so a missing debtor and a zero amount look the
    ''' same to every caller and to the visibility rule below.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-zero sample keeps the field visible in design mode under the
                ' Notspecified rule.
                Return 1D
            Else
                Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", result) Then
                ' {0:c} without a provider uses CurrentCulture, not the CurrentUICulture used for
                ' dates, so the currency symbol and separators can differ from the label language.
                ' For example, 1234.5 under en-GB reads £1,234.50.
                result = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", result) Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Only an exact zero hides the amount. A negative amount such as -5 is
                        ' non-zero and stays visible.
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
    ''' <summary>
    ''' Reads DDSubmittedDate from Debtor_DebtorLK, and is Nothing when there is no record.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.DDSubmittedDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim result As String = ""
            ' Same fallback order as the other date fields: hook text first, then the dd-MMM-yy
            ' pattern in the UI culture, else an empty string.
            If Not UserGetFormattedValue("Debtor_DDSubmittedDate", result) Then
                If Debtor_DDSubmittedDate.HasValue Then
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim result As String = ""
            ' The language key is the column name DDSubmittedDate, and "DDSubmitted Date" is the
            ' default text when no entry is found.
            If Not UserGetLabelDsc("Debtor_DDSubmittedDate", result) Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty submission date hides the field, so it appears only
                    ' once a date is set or the hook says Show.
                    If ViewMode = 0 Then
                        If Not Debtor_DDSubmittedDate.HasValue Then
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
    ''' Gift aid agreement date from Debtor_DebtorLK, formatted and shown by the same rules as the
    ''' direct debit dates above.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.GiftAidAgreementDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result As String = ""
            ' When the hook declines and the date is empty, the formatted text is the empty string
            ' rather than a placeholder.
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", result) Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", result) Then
                ' Both the key and the default text are plain column-derived words, and the
                ' Debtor_ prefix appears only in the hook key.
                result = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Debtor_GiftAidAgreementDate.HasValue Then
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
    ''' Date of the last payment reminder, read from Debtor_DebtorLK, or Nothing when there is no
    ''' record.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.LastPaymentReminder
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", result) Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' The formatted string carries no time of day, so two reminders on the same
                    ' day display identically.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", result) Then
                ' The default text "Last Payment Reminder" is used only if the language lookup has
                ' no entry for the key LastPaymentReminder.
                result = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode 0 check runs after the hook, so a hook answer of Show displays
                    ' the field even when the date is empty.
                    If ViewMode = 0 Then
                        If Not Debtor_LastPaymentReminder.HasValue Then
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
    ''' Balance defaults to 0 when Debtor_DebtorLK is Nothing, the same number a fully settled
    ''' account would show.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return If(Debtor_DebtorLK?.OutstandingBalance, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_OutstandingBalance", result) Then
                ' Formatted even when 0, so a missing record displays as a currency zero, for
                ' example £0.00 under en-GB, while _Visible may hide it.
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
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An exact zero hides the balance in ViewMode 0, so settled and missing
                        ' accounts are both hidden there. A credit such as -20 stays visible.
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
    ''' <summary>
    ''' ScheduledPayments is a Decimal total read from Debtor_DebtorLK, collapsed to 0 when the
    ''' record is missing.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return If(Debtor_DebtorLK?.ScheduledPayments, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_ScheduledPayments", result) Then
                ' Uses CurrentCulture currency rules, with the culture's default number of decimal
                ' places.
                result = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_ScheduledPayments", result) Then
                result = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Zero scheduled payments hide the field in ViewMode 0, and in every other
                        ' ViewMode it shows.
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
    ''' <summary>
    ''' Last invoice date, or Nothing when there is no record. The design-mode sample keeps it
    ''' visible.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.LastInvoiceDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", result) Then
                If Debtor_LastInvoiceDate.HasValue Then
                    ' Formatted the same way as the other dates, so all dates in this group share
                    ' the dd-MMM-yy display.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", result) Then
                result = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Debtor_LastInvoiceDate.HasValue Then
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
    ''' Last payment date from Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Debtor_DebtorLK?.LastPaymentDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentDate", result) Then
                If Debtor_LastPaymentDate.HasValue Then
                    ' The culture is passed explicitly for dates only. Currency fields rely on the
                    ' thread's current culture instead.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", result) Then
                result = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Hidden in ViewMode 0 until a payment date exists.
                        If Not Debtor_LastPaymentDate.HasValue Then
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
    ''' MaxLength:=1 matches the single-letter codes that Debtor_LastCardPaymentStatus_Formatted
    ''' decodes.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The sample "E" decodes to "Card Expired", so design view shows a filled-in
                ' status.
                Return "E"
            Else
                ' The raw code passes through unchanged, and it is Nothing when there is no
                ' record.
                Return Debtor_DebtorLK?.LastCardPaymentStatus
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", result) Then
                ' Nothing yields an empty string before the Select is reached.
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    result = ""
                Else
                    ' String comparison here is case-sensitive under the default Option Compare
                    ' Binary, so "e" or a longer value such as "EX" falls to Case Else and gives
                    ' an empty string. These texts are fixed English and do not pass through
                    ' XperiosLanguage, unlike the labels.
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
            ' The label is localised even though the decoded status texts above are not.
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", result) Then
                result = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The raw code is checked, not the decoded text. An unknown code such as
                        ' "Z" is non-empty, so the field stays visible even though its formatted
                        ' text is empty.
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
    ''' <summary>
    ''' One flag per status option, keyed by the status text with spaces removed. Unlike the field
    ''' flag, it ignores ViewMode and the current status, so without a hook answer it is always
    ''' True.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the CardExpired flag, for the Failed option. Only a hook answer of Hide, or an
    ''' unhandled enum value, turns it off.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Pending option. Its value does not depend on whether the current status is
    ''' P.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Successful option, keyed as Debtor_LastCardPaymentStatus_Successful.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "Error In Process" option. The key drops the spaces to give
    ''' ErrorInProcess.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact rather than tblDebtor, yet the value still comes from
    ''' Debtor_DebtorLK. Contact fields in this group have only value, label and visibility members,
    ''' so views show the raw value.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Sample text for design mode. MaxLength:=100 on the attribute is not checked by
                ' this getter.
                Return "(ContactName Value)"
            Else
                Return Debtor_DebtorLK?.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", result) Then
                ' The language key ContactName is shared with any other screen that uses the same
                ' key, unlike the prefixed hook key.
                result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A null name equals "" under VB's = operator, so both null and empty
                        ' names are hidden in ViewMode 0.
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
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(..., False) collapses a missing record to False, the same value as a contact
                ' not marked individual.
                Return If(Debtor_DebtorLK?.Individual, False)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", result) Then
                ' The key and the default text are both "Individual".
                result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so unlike the other fields a False value
                    ' is never hidden when the hook is silent. Only Hide, or an unhandled enum
                    ' value, hides it.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing record gives category 0, and the design sample of 1 keeps the field
                ' visible in design mode.
                Return If(Debtor_DebtorLK?.ContactCategory, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", result) Then
                ' The label comes from the hook, else the language key ContactCategory with
                ' "Contact Category" as the default.
                result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Category 0 counts as empty and is hidden in ViewMode 0, while any other
                        ' number, including a negative one, is shown. The raw integer is exposed,
                        ' and no decoding into a name happens here.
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

End Class
