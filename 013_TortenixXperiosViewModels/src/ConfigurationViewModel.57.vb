' Lifecycle hooks for a configuration record card that also holds the current customer's details.
' After a load, the customer is reloaded, the card's bindings are refreshed, and languages and
' modules are read in. Before a save, the HTML editors' text is written into the record, then
' every field is validated in turn, with the customer's and the base's checks last. After the
' save, the customer is saved and reloaded, and the app-wide configuration, language list, menu
' and API cache are brought up to date. Each step passes back a ServerReplyContext whose Success
' decides whether the later steps run.
#Region "Imports statements"

Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Enums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

#End Region

Partial Public Class ConfigurationViewModel

#Region "Lifecycle override methods"

#Region "After get item"

#Region "After get item"

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        ' The customer is reloaded only if the dataload initialisation succeeds. A failed customer
        ' reload is returned; otherwise the fees reply, as the last step, is what gets returned.
        Dim lServerReply = Await CustomerViewModel.InitialiseDataloadAsync()

        If lServerReply.Success Then

            lServerReply = Await CustomerViewModel.GetItemAsync(XperiosViewModel.CurrentCustomerModel.CustomerID, 0)

            CustomerViewModel.RaisePropertyChanged("")
            RaisePropertyChanged("CustomerSuffix")
            RaisePropertyChanged("CustomerNoTxt")

            ' The visibility flags can depend on the freshly loaded customer, so they are raised
            ' only after GetItemAsync has replaced its model.
            RaisePropertyChanged("CustomerSuffix_Visible")
            RaisePropertyChanged("CustomerNoTxt_Visible")
            RaisePropertyChanged("DDFirstMonth_Visible")
            RaisePropertyChanged("DDDayOfMonth_Visible")
            RaisePropertyChanged("DDMandateFormLink_Visible")
            RaisePropertyChanged("TermlyAdvancePaymentDays_Visible")
            RaisePropertyChanged("MonthlyAdvancePaymentDays_Visible")
            RaisePropertyChanged("MaxNumberOfMonthlyInstallments_Visible")
            RaisePropertyChanged("PaymentInfo_Visible")

            ' StdEmailTemplateImage1URL acts as a flag here, so the header image editor is shown
            ' only when the standard template image is switched on; OKToSaveAsync then requires
            ' image data for it.
            ImageManagerViewModelList("EmailTemplateHeaderImage").ShowImage = StdEmailTemplateImage1URL


            ' The languages lookup's reply is not kept, so a failure there does not change what
            ' this method returns.
            Await GetLanguagesLookupAsync()

            GetModules()

            Dim lFeesReply = Await GetFeesAndFundingAsync()
            If lServerReply.Success Then lServerReply = lFeesReply

        End If

        Return lServerReply

    End Function

#End Region


#End Region


#Region "Before update usercode"


    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' HTMLSave must be set before GetHTMLAsync runs, so the editors' text is in the record
        ' when the base's pre-update steps see it.
        HTMLSave = True
        Dim lServerReply As ServerReplyContext = Await GetHTMLAsync()

        Return lServerReply
    End Function

#End Region

#Region "After Save"

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' When the customer was not modified, the checks below rest on this fresh reply's own
        ' Success.
        Dim lServerReply As New ServerReplyContext

        If CustomerViewModel IsNot Nothing AndAlso CustomerViewModel.ItemModel IsNot Nothing AndAlso CustomerViewModel.ItemModel.IsModified Then
            lServerReply = Await SaveCustomerRecordAsync()

            ' The app-wide current customer is swapped only after a successful save, so it never
            ' holds unsaved edits.
            If lServerReply.Success Then XperiosViewModel.CurrentCustomerModel = CustomerViewModel.ItemModel
        End If

        If lServerReply.Success Then

            lServerReply = Await GetFinanceInfoAsync()

            If Not lServerReply.Success Then
                Return lServerReply
            End If

        End If

        If lServerReply.Success Then

            Using lConfigurationProxy = New ConfigurationProxy
                ' A failed summary read leaves CurrentConfiguration as it was and does not fail
                ' the save; an empty list sets it to Nothing.
                Dim lCurrentConfigReply = Await lConfigurationProxy.SelectSummaryAsync()
                If lCurrentConfigReply.Success Then
                    XperiosViewModel.CurrentConfiguration = lCurrentConfigReply.ModelList.FirstOrDefault
                End If
            End Using

            If XperiosViewModel.ConsoleViewModel.SubMenuItems.ContainsKey("Setting_Band") Then
                XperiosViewModel.ConsoleViewModel.SubMenuItems.Remove("Setting_Band")
            End If

            XperiosViewModel.ConsoleViewModel.RefreshCurrentUser()

            If LanguageViewModelCollection IsNot Nothing Then
                ' The language save's reply replaces the running reply, so a failure here stops
                ' the API cache refresh below.
                lServerReply = Await LanguageViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.SaveAll)
            End If

            ' The sub-menu items are cleared whether or not the language save succeeded.
            XperiosViewModel.ConsoleViewModel.SubMenuItems.Clear()

        End If

        ' The cache is refreshed only when the card's RefreshAPICache flag is set and every
        ' earlier step succeeded.
        If lServerReply.Success AndAlso RefreshAPICache Then

            Using lConnectionManagerProxy As New ConnectionManagerProxy

                lServerReply = Await lConnectionManagerProxy.RefeshAPICache(XperiosViewModel.CurrentCustomerModel.CustomerID)

            End Using

        End If

        Return lServerReply

    End Function


#End Region


#Region "OkToSave"
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim lServerReply As New ServerReplyContext

        ' Checks run in order, and most return on the first failure, so the user sees one error at
        ' a time.
        If InvoiceFooter.Length > 4000 Then
            lServerReply.SetError("Invoice Footer", "The text entered for Invoice Footer is too long - please reduce", "")
            Return lServerReply
        End If

        If EmailAddress = "" Then
            lServerReply.SetError("Email Address", "Please add your business email address", "")
            Return lServerReply
        End If

        ' EmailAddress is known to be non-empty here, so blank sender and reply addresses fall
        ' back to it and are saved with the record.
        If FromEmail = "" Then
            FromEmail = EmailAddress
        End If

        If ReplyEmail = "" Then
            ReplyEmail = EmailAddress
        End If

        If UseShareInfo Then
            ' Both ends are allowed: 13 and 18 pass, while 12 or 19 fail.
            If ChildResponsibilityAge < 13 OrElse ChildResponsibilityAge > 18 Then
                lServerReply.SetError("Validate Configuration", "The Child Responsibility Age should be in the range 13 to 18", "")
                Return lServerReply
            End If

            ' Equal ages pass, so 16 and 16 is accepted, but a minimum of 17 against a
            ' responsibility age of 16 fails.
            If MinimumAgeForContactInfo > ChildResponsibilityAge Then
                lServerReply.SetError("Validate Configuration", $"The Minimum Age For Contact Info cannot be greater than The Child Responsibility Age ", "")
                Return lServerReply
            End If
        End If


        If StdEmailTemplateImage1URL Then

            If ImageManagerViewModelList("EmailTemplateHeaderImage").ImageData Is Nothing Then
                lServerReply.SetError("Validate Configuration", $"You have not defined an image to be used as the Email Template Image 1", "")
                Return lServerReply
            End If
        End If


        ' The customer's own checks run only when its view model reports changes.
        If CustomerViewModel IsNot Nothing AndAlso CustomerViewModel.Modified Then
            lServerReply = Await CustomerViewModel.OKToSaveAsync()

            If Not lServerReply.Success Then
                Return lServerReply
            End If

        End If

        ' A month of 0 means the financial year has not been set, so it takes the academic year's
        ' start month instead of failing the range check.
        If FinancialYearStartMonth = 0 Then
            FinancialYearStartMonth = StartAcademicYearMonth
        Else

            If FinancialYearStartMonth < 1 Or FinancialYearStartMonth > 12 Then
                lServerReply.SetError("Validate Configuration", "The Financial Year Start Month must be between 1 and 12", "")
            End If
        End If

        ' This check and the month-range check above do not return by themselves; the reply is
        ' inspected once below. A period of 0 passes, while -1 or 32 fail.
        If DebtorReminderPeriod < 0 Or DebtorReminderPeriod > 31 Then
            lServerReply.SetError("Validate Configuration", "The Debtor Reminder Period must be between 1 and 31", "")
        End If

        If Not lServerReply.Success Then
            Return lServerReply
        End If

        ' The base's checks run only after every card-level check has passed.
        Return Await ValidateSettingsAsync()
    End Function

#End Region

#Region "Card steps"

    ''' <summary>
    ''' The card's fees and funding settings (funding in use, the fees-applied emails) are shown
    ''' again once the record and its customer have loaded.
    ''' </summary>
    Private Async Function GetFeesAndFundingAsync() As Task(Of ServerReplyContext)
        RaisePropertyChanged(NameOf(UseFunding))
        RaisePropertyChanged(NameOf(SendFeesAppliedEmailToIndividuals))
        RaisePropertyChanged(NameOf(SendFeesAppliedEmailToOrganisation))
        ' No server call is made, so the reply returned is always a new one.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' With HTMLSave set the card's HTML editors have written their text into the record; the
    ''' base's steps before an update then run on it.
    ''' </summary>
    Private Async Function GetHTMLAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.BeforeUpdateUserCodeAsync()
    End Function

    ''' <summary>
    ''' The customer's finance details (payment and direct debit settings) are read again after a
    ''' save, so the card shows what the server holds.
    ''' </summary>
    Private Async Function GetFinanceInfoAsync() As Task(Of ServerReplyContext)
        ' With no customer loaded, a new reply is returned and nothing is reloaded.
        If CustomerViewModel Is Nothing OrElse XperiosViewModel.CurrentCustomerModel Is Nothing Then Return New ServerReplyContext
        Dim lServerReply = Await CustomerViewModel.GetItemAsync(XperiosViewModel.CurrentCustomerModel.CustomerID, 0)
        If lServerReply.Success Then
            RaisePropertyChanged("PaymentInfo_Visible")
            RaisePropertyChanged("DDMandateFormLink_Visible")
        End If
        Return lServerReply
    End Function

    ''' <summary>
    ''' The settings' own checks, after the card's: the record card base's checks before a save.
    ''' </summary>
    Private Async Function ValidateSettingsAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.OKToSaveAsync()
    End Function

#End Region

#End Region

End Class
