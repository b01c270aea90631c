' Presents the deposit's linked debtor and contact data as read-only, bindable properties, all
' read from the Debtor_DebtorLK object. Each field is built from up to four getters that work
' together: a raw value getter, a _Formatted getter, a _Label getter and a _Visible getter. The
' raw getter returns a fixed sample in design mode and otherwise reads Debtor_DebtorLK through a
' null-conditional access. The other three first ask a user-code hook keyed by the field's
' property name, and fall back to built-in behaviour only when the hook gives no answer. No state
' is kept here, so each read recomputes from Debtor_DebtorLK, ViewMode and the design-mode flag.
Imports Tortenix.Xperios.Core

Partial Public Class DepositViewModel

    ''' <summary>
    ''' The VSEditor attribute ties this property to the GiftAidAgreementDate column of tblDebtor.
    ''' The getters below pass the literal "Debtor_GiftAidAgreementDate" to their hooks, so renaming
    ''' this property means updating those strings as well.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As DateTime?
        Get
            ' In design mode a fixed sample date is returned without touching Debtor_DebtorLK.
            ' Otherwise the ?. access gives Nothing both when no debtor is linked and when the
            ' linked debtor has no date, so every getter below treats those two cases the same
            ' way.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.GiftAidAgreementDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            ' Starts empty, so a date with no value comes out as "" unless the hook supplies text.
            Dim sReturn As String = ""
            ' The user-code hook gets the first say. When it returns True, whatever sReturn then
            ' holds is returned as is, and the default date format is skipped entirely.
            If Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", sReturn) = False Then
                ' Without a value, the result stays the empty string set above.
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' Formats with the UI culture rather than the regional culture, so the month
                    ' abbreviation follows the interface language. Under an English UI culture the
                    ' design-mode sample comes out as "01-Jan-00", and the two-digit year drops
                    ' the century.
                    sReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim sReturn As String = ""
            ' A label from the hook wins. Otherwise the text comes from XperiosLanguage, which is
            ' passed the column name as the key and the English caption as the second argument.
            If Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            ' Visibility is decided in tiers. An explicit Show or Hide from user code wins
            ' outright, and the form mode is consulted only when user code returns Notspecified.
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Browse mode an empty date hides the field. In any other ViewMode the
                        ' field is shown even when it has no value.
                        Case TortenixCoreEnums.formMode.Browse
                            If Debtor_GiftAidAgreementDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled above, and the field is then hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as the gift aid date: the same design-mode sample, the same Nothing
    ''' for a missing debtor, and the hook key "Debtor_LastPaymentReminder", which must match the
    ''' property name.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As DateTime?
        Get
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.LastPaymentReminder)
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim sReturn As String = ""
            ' The hook runs first. Only when it declines is the date formatted by hand, and a
            ' missing date leaves "".
            If Me.UserGetFormattedValue("Debtor_LastPaymentReminder", sReturn) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' Uses the same UI-culture "dd-MMM-yy" format as the other dates, so changing
                    ' the date style means editing each of these getters.
                    sReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "LastPaymentReminder".
            If Me.UserGetLabelDsc("Debtor_LastPaymentReminder", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Browse mode depends on the data. There, a debtor with no reminder date,
                    ' or no linked debtor at all, hides the field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            If Debtor_LastPaymentReminder.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Decimal mapped to the OutstandingBalance column of tblDebtor.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' GetValueOrDefault turns a missing debtor or a missing balance into 0, so a real zero
            ' balance and no debtor look the same to the getters below. Design mode returns 1; the
            ' Integer literal is widened to Decimal by If.
            Return If(Bootstrapper.IsDesignMode, 1, (Debtor_DebtorLK?.OutstandingBalance).GetValueOrDefault())
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim sReturn As String = ""
            ' No HasValue test is needed because the value is never Nothing, so a missing debtor
            ' still produces a currency string, for example "£0.00" under en-GB.
            If Me.UserGetFormattedValue("Debtor_OutstandingBalance", sReturn) = False Then
                ' "{0:c}" with no format provider uses the thread's current regional culture for
                ' the symbol and separators. The date getters use the UI culture instead, so the
                ' two can differ on the same machine.
                sReturn = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "OutstandingBalance".
            If Me.UserGetLabelDsc("Debtor_OutstandingBalance", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse a zero balance hides the field. Because a missing debtor
                            ' also reads as 0, the no-debtor case is hidden too.
                            If Debtor_OutstandingBalance = 0 Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same shape as OutstandingBalance, mapped to the ScheduledPayments column of tblDebtor.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            ' A missing debtor or value becomes 0 through GetValueOrDefault, and design mode shows
            ' 1.
            Return If(Bootstrapper.IsDesignMode, 1, (Debtor_DebtorLK?.ScheduledPayments).GetValueOrDefault())
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim sReturn As String = ""
            If Me.UserGetFormattedValue("Debtor_ScheduledPayments", sReturn) = False Then
                ' Regional-culture currency format as for the balance; a missing debtor formats as
                ' a zero amount rather than "".
                sReturn = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "ScheduledPayments".
            If Me.UserGetLabelDsc("Debtor_ScheduledPayments", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' Zero scheduled payments, including the no-debtor case, hides the
                            ' field in Browse mode only.
                            If Debtor_ScheduledPayments = 0 Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable date mapped to LastInvoiceDate in tblDebtor, with the same design-mode sample and
    ''' Nothing handling as the other dates.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As DateTime?
        Get
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.LastInvoiceDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim sReturn As String = ""
            ' The hook can override the text. Otherwise a set date is formatted as "dd-MMM-yy" in
            ' the UI culture, and an unset date gives "".
            If Me.UserGetFormattedValue("Debtor_LastInvoiceDate", sReturn) = False Then
                If Debtor_LastInvoiceDate.HasValue Then
                    sReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "LastInvoiceDate".
            If Me.UserGetLabelDsc("Debtor_LastInvoiceDate", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse the field is hidden when there is no invoice date or no
                            ' linked debtor.
                            If Debtor_LastInvoiceDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable date mapped to LastPaymentDate in tblDebtor, following the same date pattern.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As DateTime?
        Get
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.LastPaymentDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim sReturn As String = ""
            ' The hook can override the text. Otherwise the same UI-culture short date is used,
            ' and a missing date gives "".
            If Me.UserGetFormattedValue("Debtor_LastPaymentDate", sReturn) = False Then
                If Debtor_LastPaymentDate.HasValue Then
                    sReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "LastPaymentDate".
            If Me.UserGetLabelDsc("Debtor_LastPaymentDate", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse the field is hidden when there is no payment date or no
                            ' linked debtor.
                            If Debtor_LastPaymentDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Single-character status code; the attribute caps it at MaxLength 1.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' Unlike the numeric fields there is no GetValueOrDefault, so Nothing passes through
            ' when no debtor is linked. Design mode returns "E", which the formatted getter below
            ' shows as "Card Expired".
            Return If(Bootstrapper.IsDesignMode, "E", Debtor_DebtorLK?.LastCardPaymentStatus)
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim sReturn As String = ""
            ' When the hook declines, the code is turned into text here. Nothing, and any code
            ' outside the five listed, comes out as an empty string.
            If Me.UserGetFormattedValue("Debtor_LastCardPaymentStatus", sReturn) = False Then
                If Debtor_LastCardPaymentStatus Is Nothing Then
                    sReturn = ""
                Else
                    ' The display texts are fixed English strings and do not go through
                    ' XperiosLanguage, unlike the labels. A new status code shows as "" until a
                    ' Case is added here.
                    Select Case Debtor_LastCardPaymentStatus
                        Case "E" : sReturn = "Card Expired"
                        Case "F" : sReturn = "Failed"
                        Case "P" : sReturn = "Pending"
                        Case "S" : sReturn = "Successful"
                        Case "X" : sReturn = "Error In Process"
                        Case Else : sReturn = ""
                    End Select
                End If
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "LastCardPaymentStatus".
            If Me.UserGetLabelDsc("Debtor_LastCardPaymentStatus", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' VB string equality treats Nothing as equal to "". In Browse the
                            ' field therefore hides both when no debtor is linked and when the
                            ' status is blank.
                            If Debtor_LastCardPaymentStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-status visibility. Each of the five status getters from here on asks only the hook keyed
    ''' "Debtor_LastCardPaymentStatus_" plus the status name, and never looks at ViewMode or the
    ''' current status value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code decision, the Card Expired ("E") entry is visible in every
                    ' mode.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Failed ("F") entry: hook first, otherwise visible.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Pending ("P") entry: hook first, otherwise visible.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Successful ("S") entry: hook first, otherwise visible.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Error In Process ("X") entry. The key suffix is "ErrorInProcess", not the
    ''' code letter.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact, yet the value is read from the same Debtor_DebtorLK object
    ''' as the tblDebtor columns above.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Design mode shows the placeholder "(ContactName Value)". Otherwise the result is
            ' Nothing when no debtor is linked.
            Return If(Bootstrapper.IsDesignMode, "(ContactName Value)", Debtor_DebtorLK?.ContactName)
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "ContactName".
            If Me.UserGetLabelDsc("Debtor_ContactName", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' Because Nothing equals "" in VB, a missing debtor hides the name in
                            ' Browse just as a blank name does.
                            If Debtor_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean mapped to the Individual column of tblContact.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' GetValueOrDefault gives False when no debtor is linked, and design mode also returns
            ' False.
            Return If(Bootstrapper.IsDesignMode, False, (Debtor_DebtorLK?.Individual).GetValueOrDefault())
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "Individual".
            If Me.UserGetLabelDsc("Debtor_Individual", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so in Browse the flag is shown even when False.
                    ' Unlike the other fields, no value test is made, and only the hook can hide
                    ' it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer mapped to the ContactCategory column of tblContact.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' A missing debtor or category becomes 0, and design mode returns 1.
            Return If(Bootstrapper.IsDesignMode, 1, (Debtor_DebtorLK?.ContactCategory).GetValueOrDefault())
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "ContactCategory".
            If Me.UserGetLabelDsc("Debtor_ContactCategory", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse a category of 0 hides the field, which also covers the
                            ' no-debtor case.
                            If Debtor_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Title string capped at MaxLength 10 by the attribute. Design mode shows "(Title Value)", and
    ''' the value is Nothing without a debtor.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Title Value)", Debtor_DebtorLK?.Title)
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "Title".
            If Me.UserGetLabelDsc("Debtor_Title", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' A blank or Nothing title is hidden in Browse mode and shown in any
                            ' other mode.
                            If Debtor_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' First name capped at MaxLength 30. It follows the same string pattern as Title, with its own
    ''' design-mode placeholder.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", Debtor_DebtorLK?.FirstName)
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "FirstName".
            If Me.UserGetLabelDsc("Debtor_FirstName", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse an empty or Nothing first name hides the field.
                            If Debtor_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Last name capped at MaxLength 30, with the same string pattern and Nothing for a missing
    ''' debtor.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", Debtor_DebtorLK?.LastName)
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "LastName".
            If Me.UserGetLabelDsc("Debtor_LastName", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse an empty or Nothing last name hides the field.
                            If Debtor_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' First address line capped at MaxLength 50. The design-mode placeholder is "(AddressLine1
    ''' Value)".
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine1 Value)", Debtor_DebtorLK?.AddressLine1)
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim sReturn As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine1", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse a blank first address line, or no linked debtor, hides the
                            ' field.
                            If Debtor_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Second address line capped at MaxLength 50, with the same pattern as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine2 Value)", Debtor_DebtorLK?.AddressLine2)
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "AddressLine2".
            If Me.UserGetLabelDsc("Debtor_AddressLine2", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse a blank second address line hides the field, while other
                            ' modes always show it unless the hook says Hide.
                            If Debtor_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Town capped at MaxLength 50. Design mode shows "(Town Value)", and the value is Nothing when
    ''' no debtor is linked.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Town Value)", Debtor_DebtorLK?.Town)
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim sReturn As String = ""
            ' Hook label first, then the language string keyed "Town".
            If Me.UserGetLabelDsc("Debtor_Town", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.Browse
                            ' In Browse a blank or Nothing town hides the field.
                            If Debtor_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If


                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' County capped at MaxLength 50 and mapped to tblContact, read like the other contact strings.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            ' Design mode shows "(County Value)". Otherwise the ?. access returns Nothing when
            ' Debtor_DebtorLK is not set.
            Return If(Bootstrapper.IsDesignMode, "(County Value)", Debtor_DebtorLK?.County)
        End Get
    End Property
End Class
