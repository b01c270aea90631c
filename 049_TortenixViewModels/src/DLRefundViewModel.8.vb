' Builds a refund-issued email for this refund's debtor and saves it as a contact activity. It
' first resolves the HTML and plain refund-success templates through the email template proxy,
' then makes sure the debtor details are loaded before reading them. Business and debtor values
' are passed as pipe-separated merge fields and data alongside both templates. A template failure
' returns an error reply straight away, before any debtor data is read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DLRefundViewModel
  Inherits ListModifyItemBaseViewModel

  ' Storage for support in createing this refund
  Public Enum UseAsEnum
    DLRefundEntry
    DLRefundAuthorise
  End Enum

#Region "Issue refund email"
  ''' <summary>
  ''' Send an email indicating the refund was issued
  ''' </summary>
  Private Async Function SendRefundIssuedEmailAsync(TransID As Guid, RefundAmount As Decimal, Last4Digits As String) As Task(Of ServerReplyContext)

    Dim replyContext As New ServerReplyContext
    Dim BusinessPhoneNo As String = EnsembleViewModel.CurrentConfiguration.EnquiryTelNo
    ' Uses the configured sender address, or the current user's own contact email when none is
    ' configured.
    Dim FromEmail As String = CoreFunctions.IIf(Of String)(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail)
    Dim ReplyToEmail As String = EnsembleViewModel.CurrentConfiguration.ReplyEmail
    Dim EmailTemplateHTML As String = ""
    Dim EmailTemplatePlain As String = ""

    ' Get email templates
    Using EmailProxy As New EmailTemplateProxy
      Dim EmailReplyContext As ServerObjectReplyContext(Of EmailTemplatePair) = Await EmailProxy.GetResolvedEmailTemplatesAsync(EmailTemplateModel.EmailTemplateTypeEnum.DLRefundSuccess, EnsembleViewModel.CurrentConfiguration.EmailTemplateRefundSuccess, False)
      If Not EmailReplyContext.Success Then
        ' The proxy's failure is copied into the returned context, so callers see why the
        ' templates could not be fetched.
        replyContext.SetError("Send Refund Issued Email - Get email templates", EmailReplyContext, "")
        Return replyContext
      End If
      EmailTemplateHTML = EmailReplyContext.ReplyObject.EmailTemplateHTML
      EmailTemplatePlain = EmailReplyContext.ReplyObject.EmailTemplatePlain
    End Using

    ' Find Debtor Email
    Dim CAVMC As New ContactActivityViewModelCollection

    ' Must finish before any Debtor_ property below is read.
    Await EnsureDebtor_DebtorLKLoaded()
    Dim DebtorEmail As String = Debtor_Email
    Dim DebtorFirstName As String = Debtor_FirstName
    ' A one-letter or empty first name falls back to title plus last name, e.g. "Mr" and "Smith"
    ' become "Mr Smith". This only changes the greeting, since the contact record below still gets
    ' the stored first name.
    If DebtorFirstName.Length < 2 Then
      DebtorFirstName = Debtor_Title & " " & Debtor_LastName
    End If

    ' With no debtor email, nothing is queued and the new, untouched context is returned.
    If DebtorEmail <> "" Then

      Dim Subject As String = "Refund issued for fees at " & EnsembleViewModel.CurrentConfiguration.BusinessName
      ' Each field pairs by position with a value in MergeData, seven of each, so both strings
      ' must change together.
      Dim MergeFields As String = "{BusinessName}|{DebtorName}|{Amount}|{Last4Digits}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
      ' The amount uses the current culture's currency format, e.g. 25.5 becomes "$25.50" under
      ' en-US.
      Dim MergeData As String = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}",
                                              EnsembleViewModel.CurrentConfiguration.BusinessName,
                                              DebtorFirstName,
                                              String.Format("{0:c}", RefundAmount),
                                              Last4Digits,
                                              WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix),
                                              BusinessPhoneNo,
                                              ReplyToEmail)
      ' The activity is linked to the refunded transaction through TransID.
      CAVMC.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, FromEmail, New CommunicationInfo With {.ContactID = Debtor,
                                                                                                   .Email = DebtorEmail,
                                                                                                   .FirstName = Debtor_FirstName,
                                                                                                   .ContactName = Debtor_LastName,
                                                                                                   .Individual = True,
                                                                                                   .Mobile = Debtor_Mobile1,
                                                                                                   .Title = Debtor_Title,
                                                                                                   .LinkType = CommunicationInfo.CommunicationLinkTypeEnum.Transaction,
                                                                                                   .LinkID = TransID}, Subject, EmailTemplatePlain, EmailTemplateHTML, MergeFields, MergeData, Nothing)

      ' The result of saving the queued activity replaces the context returned to the caller.
      replyContext = Await CAVMC.UpdateListAsync

    End If

    Return replyContext
  End Function
#End Region

End Class
