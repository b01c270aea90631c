' Loads event delegate entries for a pupil or a debtor, and re-invites the current delegate from a
' waiting list. Both loaders first store the finance manager. They then replace vmList with a new
' empty collection and wrap each returned model in an EventDelegateViewModel tied to this
' collection. Next they call SetSelected and raise a change for vmFilteredList, and they return
' the server reply whether or not it succeeded. ReInviteAsync works on CurrentListViewModel and
' CurrentEventMemberViewModel: it makes sure an item is loaded, marks the delegate as invited and
' loads the booker. If the booker has an email, it resolves the waiting list invitation template
' and hands it to ContactActivityViewModelCollection with pipe-separated replacement tokens.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Imports System.Collections.ObjectModel


Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection


    ''' <summary>
    ''' The caller must check Success on the returned reply, because a failed lookup still leaves
    ''' vmList replaced by an empty collection.
    ''' </summary>
    Public Async Function LoadDelegatesByPupilAsync(PupilID As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        Me.FinanceManager = FinanceManager

        Dim _EventDelegateProxy As New EventDelegateProxy
        Dim ServerReply As ServerModelListReplyContext(Of LKEventDelegateModel) = Await _EventDelegateProxy.EventDelegateLookupByPupilIDAsync(PupilID, False)

        Dim vmClient As EventDelegateViewModel
        Dim vm As EventDelegateViewModel

        ' The list is replaced before Success is checked, so rows from an earlier load never
        ' survive a failed or empty lookup.
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If ServerReply.Success Then
            For Each Model As LKEventDelegateModel In ServerReply.ModelList
                vmClient = New EventDelegateViewModel(Me, True)
                ' Each server model gets its own LKEventDelegateViewModel, and the delegate view
                ' model reads its data through LKViewModel.
                vmClient.LKViewModel = New LKEventDelegateViewModel With {.LKEventDelegateModel = Model}
                vm = vmClient
            Next

        End If

        ' SetSelected is passed -1 rather than a row index, and it runs before the filtered list
        ' notification so bound views refresh after the selection call.
        Me.SetSelected(-1, True)

        RaisePropertyChanged(NameOf(Me.vmFilteredList))

        Return ServerReply
    End Function

    ''' <summary>
    ''' Follows the same flow as the pupil loader; only the proxy lookup differs, keyed here by
    ''' debtor id.
    ''' </summary>
    Public Async Function LoadDelegatesByDebtorAsync(Debtor As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        Me.FinanceManager = FinanceManager

        Dim _EventDelegateProxy As New EventDelegateProxy
        Dim ServerReply As ServerModelListReplyContext(Of LKEventDelegateModel) = Await _EventDelegateProxy.EventDelegateLookupByDebtorAsync(Debtor, False)

        Dim vmClient As EventDelegateViewModel
        Dim vm As EventDelegateViewModel

        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If ServerReply.Success Then
            For Each Model As LKEventDelegateModel In ServerReply.ModelList
                vmClient = New EventDelegateViewModel(Me, True)
                vmClient.LKViewModel = New LKEventDelegateViewModel With {.LKEventDelegateModel = Model}
                vm = vmClient
            Next

        End If

        Me.SetSelected(-1, True)

        RaisePropertyChanged(NameOf(Me.vmFilteredList))

        Return ServerReply
    End Function

    ''' <summary>
    ''' The service type supplies the open period, the template choice and the contact fallbacks,
    ''' and EventDsc feeds both the subject and the Narrative token.
    ''' </summary>
    Public Async Function ReInviteAsync(ServiceType_ServiceTypeLK As Models.LKServiceTypeModel,
                                        EventDsc As String) As Task

        '- Update Event Delegate status to I and adding invite date
        '- Add contact activity detail about the person being re-invited

        Dim ServerReply As ServerReplyContext
        Dim InviteEmail As ServerReplyContext
        Dim Email As String
        Dim DaysWaitingListInvitesOpen As Int16
        Dim InviteOpenPeriodText As String
        Dim EnquiryTelNo As String
        Dim FromEmail As String
        Dim ReplyEmail As String
        Dim EmailReply As ServerObjectReplyContext(Of EmailTemplatePair)
        Dim EmailSubject As String
        Dim EmailHTML As String
        Dim EmailPlain As String
        Dim FullName As String
        Dim OnBehalfOf As String
        Dim EmailReplacementTextCode As String
        Dim EmailReplacementTextValue As String
        Dim CommunicationInfo As CommunicationInfo
        Dim FromCom As CommunicationInfo

        ' If no item model is loaded yet, item 0 is fetched through the
        ' ListModifyItemBaseViewModel cast. A failure shows an error and returns before any status
        ' is changed.
        If Me.CurrentListViewModel.ItemModelBase Is Nothing Then
            ServerReply = Await CType(Me.CurrentListViewModel, ListModifyItemBaseViewModel).GetItem(0)

            If Not ServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Re Invite Delegate Failed", ServerReply.ErrorContext, Nothing)
                Return
            End If
        End If

        ' Status "I" is written to both the underlying model and the member view model, and
        ' vmFilteredList is notified so status-based filtering is evaluated again. These in-memory
        ' changes remain even if a later step returns early.
        Me.CurrentEventMemberViewModel.LKEventDelegateViewModel.LKEventDelegateModel.Status = "I"
        Me.CurrentEventMemberViewModel.RaisePropertyChanged(NameOf(Me.CurrentEventMemberViewModel.ActivityStatusDsc))
        Me.CurrentEventMemberViewModel.Status = "I"
        Me.RaisePropertyChanged(NameOf(Me.VMFilteredList))

        ' The invite date is set from the local clock at the moment of the re-invite.
        Me.CurrentEventMemberViewModel.InviteDate = Date.Now

        ' The collection is created lazily with this collection's parent view models, so the
        ' invitation can be recorded as a contact activity.
        If Me.ContactActivityViewModelCollection Is Nothing Then
            Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me.ParentViewModel, True)
        End If

        ' The booker must be loaded before BookerViewModel is read on the next line; the returned
        ' reply is not checked.
        InviteEmail = Await Me.CurrentListViewModel.LoadLookupBookerAsync()

        Email = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.Email


        ' In VB a Nothing string compares equal to "", so a missing email also goes to the Else
        ' branch.
        If Email <> "" Then

            DaysWaitingListInvitesOpen = ServiceType_ServiceTypeLK.DaysWaitingListInvitesOpen
            InviteOpenPeriodText = ServiceType_ServiceTypeLK.InviteOpenPeriodText
            ' Blank service type values fall back to the current configuration, for the enquiry
            ' number here and for the reply address below.
            EnquiryTelNo = CoreFunctions.IIf(ServiceType_ServiceTypeLK.EnquiryTelNo = "", EnsembleViewModel.CurrentConfiguration.EnquiryTelNo, ServiceType_ServiceTypeLK.EnquiryTelNo)
            ' The fallback works in two levels: if the service type and the configuration both
            ' have a blank FromEmail, the current user's own contact email is used as the sender.
            FromEmail = CoreFunctions.IIf(ServiceType_ServiceTypeLK.FromEmail = "",
                                                    CoreFunctions.IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "",
                                                                          EnsembleViewModel.CurrentUser.ContactModel.Email,
                                                                          EnsembleViewModel.CurrentConfiguration.FromEmail),
                                                    ServiceType_ServiceTypeLK.FromEmail)
            ReplyEmail = CoreFunctions.IIf(ServiceType_ServiceTypeLK.ReplyEmail = "", EnsembleViewModel.CurrentConfiguration.ReplyEmail, ServiceType_ServiceTypeLK.ReplyEmail)

            EmailHTML = ""
            EmailPlain = ""


            ' The Using block disposes the proxy even when the failure branch returns from inside
            ' it.
            Using proxy As New Tortenix.DataProxy.EmailTemplateProxy

                EmailReply = Await proxy.GetResolvedEmailTemplatesAsync(Tortenix.Models.EmailTemplateModel.EmailTemplateTypeEnum.WaitingListInvitation,
                                                                        ServiceType_ServiceTypeLK.EmailTemplateWaitingListInvitation,
                                                                        False)

                If Not EmailReply.Success Then
                    BaseViewModel.DisplayErrorMessage("Send Invitation - Get email templates", EmailReply.ErrorContext, Nothing)
                    Return
                End If
                EmailHTML = EmailReply.ReplyObject.EmailTemplateHTML
                EmailPlain = EmailReply.ReplyObject.EmailTemplatePlain

            End Using

            ' For example, an EventDsc of "Summer Course" gives the subject "Place Available on
            ' Summer Course".
            EmailSubject = "Place Available on " & EventDsc

            FullName = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.FirstName
            ' For a FirstName shorter than two characters, the greeting name becomes Title and
            ' LastName instead: a FirstName of "J" with Title "Mr" and LastName "Smith" gives "Mr
            ' Smith".
            If FullName.Length < 2 Then FullName = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.Title & " " & Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.LastName

            OnBehalfOf = ""
            ' The OnBehalfOf text is filled in only when the booker is a different contact from
            ' the pupil; otherwise the token is replaced with an empty string.
            If Me.CurrentListViewModel.ActivityBooker <> Me.CurrentListViewModel.ActivityPupilID Then

                OnBehalfOf = "on behalf of " & Me.CurrentListViewModel.FirstName

            End If

            ' Tokens and values are paired by position across the pipe separators, ten of each, so
            ' any token added or reordered here needs the matching change in the format string
            ' below.
            EmailReplacementTextCode = "{BusinessName}|{DebtorName}|{Narrative}|{ApplicationRef}|{OnBehalfOf}|{OpenDaysNo}|{OpenPeriodText}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
            ' The web portal address is built from the live or test setting and the current
            ' customer prefix, and the reply address is used as the business email value.
            EmailReplacementTextValue = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}|{9}",
                                                      EnsembleViewModel.CurrentConfiguration.BusinessName,
                                                      FullName,
                                                      EventDsc,
                                                      Me.CurrentEventMemberViewModel.ApplicationRef,
                                                      OnBehalfOf,
                                                      CStr(DaysWaitingListInvitesOpen),
                                                      InviteOpenPeriodText,
                                                      Tortenix.Models.WebPortal.WebPortalAddress(DataProxy.ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix),
                                                      EnquiryTelNo,
                                                      ReplyEmail)

            ' The recipient details come from the booker, while LinkType EventDelegate with the
            ' delegate's id ties the activity to this delegate record.
            CommunicationInfo = New CommunicationInfo

            With CommunicationInfo
                .ContactID = Me.CurrentListViewModel.ActivityBooker
                .Email = Email
                .FirstName = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.FirstName
                .ContactName = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.LastName
                .Individual = True
                .Mobile = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.Mobile1
                .Title = Me.CurrentListViewModel.BookerViewModel.LKBookerViewModel.Title
                .LinkType = Models.CommunicationInfo.CommunicationLinkTypeEnum.EventDelegate
                .LinkID = Me.CurrentEventMemberViewModel.EventDelegate
            End With
            FromCom = CommunicationInfo

            ' The current user is recorded as sender, together with the resolved from address,
            ' both template bodies and the token/value strings; the final argument is passed as
            ' Nothing.
            Me.ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID,
                                                                              FromEmail,
                                                                              FromCom,
                                                                              EmailSubject,
                                                                              EmailPlain,
                                                                              EmailHTML,
                                                                              EmailReplacementTextCode,
                                                                              EmailReplacementTextValue,
                                                                              Nothing)

        Else
            ' Only a message is shown in this branch; the invited status and invite date set above
            ' are kept.
            BaseViewModel.DisplayMessage("Send Inviation", "Please note an email to the booker informing this person of the invite cannot be sent as an email address is not held")
        End If

        Return
    End Function


End Class
