' Handles pupil transfers between group activities on the client: it cancels a transfer, posts a
' transfer, and sends notification emails to the payer and the teachers. Each workflow calls a
' server proxy first and stops at the first failing reply by returning that reply's
' ServerReplyContext. After that it queues UnitOfScreenUpdate entries so the on-screen diary,
' invoice and delegate lists match the server. Posting a transfer voids the source invoice, raises
' a new one and books matching Transit payments, in that order, through the current data load
' exchange. The class also looks up purchases by debtor.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Imports VelneNor
Imports VelneNor.SDKModel

Partial Public Class GroupMemberViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel


#Region " Workflow Methods "

    ''' <summary>
    ''' Cancels the server-side transfer for one member's PupilProgressID, then removes every
    ''' tuition-fee diary row of this collection from the screen. Each member whose ID matches a
    ''' removed row's ActivityID has its TuitionFee set back to its Amount.
    ''' </summary>
    Private Async Function CancelGroupMemberTransferAsync(GroupMemberViewModel As GroupMemberViewModel) As Task(Of ServerReplyContext)

        ' Updates are collected here and applied in one batch once the diary loop ends, so the
        ' screen only changes after the server cancel has succeeded.
        Dim unitOfScreenUpdateCollection As New UnitOfScreenUpdateCollection

        Dim GroupMemberNormalProxy As GroupMemberProxy = New GroupMemberProxy()
        Dim serverReplyModelProxy = Await GroupMemberNormalProxy.CancelGroupMemberTransferAsync(GroupMemberViewModel.PupilProgressID)
        ' If the server call fails, the method returns before any screen or fee state is touched.
        If serverReplyModelProxy.Exception IsNot Nothing Then Return serverReplyModelProxy.ToServerReplyContext

        For Each item In DiaryViewModelCollection

            If item.IsTuitionFeeDiaryItemType Then

                Dim unitOfScreenUpdate = New UnitOfScreenUpdate
                ' A Delete of direction LKTopDiary is keyed on the diary record ID, which is set
                ' both on the update and on its TopDiaryModel.
                unitOfScreenUpdate.Action = UnitOfScreenUpdate.ActionEnum.Delete
                unitOfScreenUpdate.LookupDirection = UnitOfScreenUpdate.LookupDirectionEnum.LKTopDiary
                unitOfScreenUpdate.ID = item.DiaryRecordItem
                unitOfScreenUpdate.TopDiaryModel.ID = item.DiaryRecordItem

                ' The inner scan covers the whole InnerList for each tuition-fee row, so more than
                ' one member with the same ID would all be reset.
                For Each GroupMemberItem In InnerList
                    If GroupMemberItem.ID = item.ActivityID Then
                        GroupMemberItem.TuitionFee = GroupMemberItem.Amount

                    End If
                Next
                unitOfScreenUpdateCollection.Add(unitOfScreenUpdate)

            End If

        Next

        Dim applyUnitOfScreenUpdateCollection = Await ApplyUnitOfScreenUpdateCollectionAsync(unitOfScreenUpdateCollection)

        If Not applyUnitOfScreenUpdateCollection.IsReplyOK Then Return serverReplyModelProxy.ToServerReplyContext

        Return serverReplyModelProxy.ToServerReplyContext

    End Function


    ''' <summary>
    ''' Runs the progress post and then the teacher contact step. Only the teacher contact reply is
    ''' checked here: its exception is returned, and otherwise an empty ServerReplyContext signals
    ''' success.
    ''' </summary>
    Public Async Function PreparePostTransferEventAsync(EventDelegateViewModel As EventDelegateViewModel) As Task(Of ServerReplyContext) Implements IPupilActivityViewModelCollection.PreparePostTransferEventAsync

        Await PostEventProgressAsync(EventDelegateViewModel)

        Dim ContactGroupMemberTeacherServerReply As ServerReplyContext
        ContactGroupMemberTeacherServerReply = Await PostEventProgressContactToTeacherAsync(EventDelegateViewModel)
        If ContactGroupMemberTeacherServerReply.Exception IsNot Nothing Then Return ContactGroupMemberTeacherServerReply

        Return New ServerReplyContext

    End Function


    ''' <summary>
    ''' Moves a group-service delegate to the selected sessions. The steps run in order: clear the
    ''' old screen state, rebuild the diary, validate schedule and pupils, optionally generate term
    ''' invoices with proof checks, void the old invoice, post the new one, then book negative
    ''' Transit payments. The first failing step's reply is returned. Sources that are not group
    ''' service types skip everything and get an empty ServerReplyContext.
    ''' </summary>
    Private Async Function PostEventTransferActivityAsync(EventTransferViewModel As EventTransferViewModel) As Task(Of ServerReplyContext)


        Dim unitOfScreenUpdateCollection As New UnitOfScreenUpdateCollection

        If EventTransferViewModel.SourceEventDelegateViewModel.PupilActivityViewModel.IsGroupServiceType Then

            ' One Void invoice template is built and cloned for each tuition-fee row, so every
            ' update owns its own model that carries the current exchange's InvoiceNo.
            Dim invoiceModel = New DLInvoiceModel
            invoiceModel.Status = Models.DLInvoiceModel.StatusEnum.Void

            For Each item In EventTransferViewModel.SourceEventDelegateViewModel.PupilActivityViewModel.DiaryViewModelCollection
                If item.IsTuitionFeeDiaryItemType Then

                    Dim unitOfScreenUpdate = New UnitOfScreenUpdate
                    unitOfScreenUpdate.LookupDirection = UnitOfScreenUpdate.LookupDirectionEnum.DLTransferInvoice
                    unitOfScreenUpdate.DirectionWay = UnitOfScreenUpdate.DirectionWayEnum.UpAndDown
                    ' ReplaceAllAggregate with direction UpAndDown on DLTransferInvoice swaps the
                    ' transfer invoice aggregate for the Void clone.
                    unitOfScreenUpdate.Action = UnitOfScreenUpdate.ActionEnum.ReplaceAllAggregate
                    unitOfScreenUpdate.DLInvoiceModel = invoiceModel.Clone
                    unitOfScreenUpdate.DLInvoiceModel.InvoiceNo = XperiosViewModel.CurrentDataLoadExchange.InvoiceNo

                    For Each GroupMemberItem In InnerList
                        If GroupMemberItem.ID = item.ActivityID Then
                            GroupMemberItem.TuitionFee = GroupMemberItem.Amount

                        End If
                    Next
                    unitOfScreenUpdateCollection.Add(unitOfScreenUpdate)

                End If

            Next

            ' Each delegate line of the source pay model is queued for deletion from the
            ' LKEventDelegate screen list in the same batch as the invoice updates.
            For Each item1 In EventTransferViewModel.SourceEventDelegateViewModel.PayModel.DLEventDelegateModelList

                Dim unitOfScreenUpdate1 = New UnitOfScreenUpdate
                unitOfScreenUpdate1.Action = UnitOfScreenUpdate.ActionEnum.Delete
                unitOfScreenUpdate1.LookupDirection = UnitOfScreenUpdate.LookupDirectionEnum.LKEventDelegate
                unitOfScreenUpdate1.LKEventDelegateModel = item1

                unitOfScreenUpdateCollection.Add(unitOfScreenUpdate1)

            Next

            Dim applyUnitOfScreenUpdateCollection = Await ApplyUnitOfScreenUpdateCollectionAsync(unitOfScreenUpdateCollection)

            ' If applying the screen batch fails, the method stops before anything is built for
            ' the new sessions.
            If Not applyUnitOfScreenUpdateCollection.IsReplyOK Then Return applyUnitOfScreenUpdateCollection.ToServerReplyContext

            Dim GroupMemberList As New List(Of Models.GroupMemberModel)
            Dim AttendanceList As New List(Of AttendanceModel)
            Dim PayList As New List(Of Models.EventDelegateModel)

            ' The three new lists are handed over for the selected sessions, and GroupMemberList
            ' and PayList are read afterwards to drive the diary, invoicing and new invoice steps.
            Await BuildEventSessionPayListAsync(EventTransferViewModel.SourceEventDelegateViewModel, EventTransferViewModel.SelectedEventSessionList, GroupMemberList, AttendanceList, PayList)

            Dim tdiary As New List(Of ITopDiaryModel)

            For Each groupMember In GroupMemberList
                ' Each group member is paired with the current pupil model, so the diary reload
                ' gets one top-diary model per member.
                tdiary.Add(New GroupMemberActivityModel(XperiosViewModel.CurrentPupilModel, groupMember))
            Next

            Dim diaryServerReply = Await XperiosViewModel.CurrentUserModel.DiaryViewModelCollection.LoadDiaryViewModelCollectionByITopModelCollectionAsync(tdiary, Nothing)
            If diaryServerReply.Exception IsNot Nothing Then Return diaryServerReply


            ' When the customer does not require pupil start and end times, at least one group in
            ' any teacher's GroupList must have IsListView set. Otherwise the ScheduleTimeRequired
            ' error is returned.
            If Not XperiosViewModel.CurrentCustomerModel.IsPupilStartEndTimeRequired Then
                If Not (From Enquiry In XperiosViewModel.TeacherViewModelCollection From Group In Enquiry.GroupList Where Group.IsListView = True Select Group).Any() Then Return New ServerReplyContext(New Exception(Models.XperiosStrings.ScheduleTimeRequired))
            End If


            ' This check comes after the diary reload, so an empty member list still reloads an
            ' empty diary before PupilSelectionRequired is returned.
            If GroupMemberList Is Nothing OrElse GroupMemberList.Count = 0 Then Return New ServerReplyContext(New Exception(Models.XperiosStrings.PupilSelectionRequired))

            Dim PupilsForInvoicing As New PupilViewModelCollection

            For Each item In GroupMemberList

                ' Each member's Pupil is merged into PupilsForInvoicing against this collection's
                ' InnerList, which gives the set that the invoicing block walks.
                Await PupilsForInvoicing.AddOrEditPupilsForInvoicingAsync(InnerList, item.Pupil)

            Next

            ' Term invoices are generated here only when the customer does not use automatic
            ' invoicing. The source activity is disabled first in the current pupil's activity
            ' list.
            If Not XperiosViewModel.CurrentCustomerModel.IsAutomaticInvoicingRequired Then

                For Each iPupilActivityViewModel In XperiosViewModel.CurrentPupilModel.PupilActivityViewModelCollection
                    If iPupilActivityViewModel.ID = EventTransferViewModel.SourceEventDelegateViewModel.PupilActivityViewModel.ID Then iPupilActivityViewModel.IsEnable = False
                Next

                For Each iPupilActivityViewModel In PupilsForInvoicing

                    ' A fresh summary collection is built for each pupil activity. Only its pupil
                    ' summaries are matched by PupilProgress against the IDs in PupilsForInvoicing
                    ' and then proof-checked.
                    Dim InvoiceSummaryViewModelCollection As New InvoiceSummaryViewModelCollection
                    Await InvoiceSummaryViewModelCollection.AddOrEditInvoiceSummaryViewModelCollectionAsync(iPupilActivityViewModel)
                    For Each InvoiceSummaryViewModel In InvoiceSummaryViewModelCollection
                        If InvoiceSummaryViewModel.IsPupil Then
                            For Each iPupilProgress In PupilsForInvoicing
                                If InvoiceSummaryViewModel.PupilProgress = iPupilProgress.ID Then

                                    Dim ProofTypeMissingList = New List(Of String)
                                    Dim j = 0

                                    ' Every customer proof type that matches the pupil's
                                    ' CustomFieldVale2173 is examined. A zero LengthUnitDays
                                    ' counts as a valid selection through j. For a nonzero value,
                                    ' if LengthValue lies after DateUpload the proof name is
                                    ' recorded and the scan stops.
                                    For Each kpupil In XperiosViewModel.CurrentCustomerModel.ProofTypeList
                                        If NullHandler.Empty_Guid(iPupilProgress.Pupil.CustomFieldVale2173) = kpupil.ProofTypeID Then

                                            If kpupil.LengthUnitDays = 0 Then
                                                j += 1
                                            Else
                                                ' DateDiff counts days from DateUpload to the
                                                ' LengthValue result. For example, an upload on the
                                                ' 1st and a value on the 10th give 9, which is
                                                ' greater than 0 and marks the proof as missing.
                                                If DateDiff(DateInterval.Day, iPupilProgress.Pupil.DateUpload, kpupil.LengthValue(kpupil.LengthUnitDays)) > 0 Then
                                                    ProofTypeMissingList.Add(kpupil.ProofTypeName)
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next

                                    ' j only grows for matches with zero LengthUnitDays, so a
                                    ' pupil whose only match has nonzero units also gets the "No
                                    ' Proof Type Selected" entry.
                                    If j = 0 Then
                                        ProofTypeMissingList.Add("No Proof Type Selected")
                                    End If

                                    ' Missing proof names are joined with "." for the
                                    ' UploadThisProof message, for example "A.B" for two entries.
                                    Dim CheckProof = String.Join(".", ProofTypeMissingList)

                                    Dim b1 = iPupilProgress.Pupil.CustomFieldVale2173 Is Nothing
                                    Dim b2 = b1.ToString

                                    ' The branch is taken when CustomFieldVale2173 is Nothing and
                                    ' returns PleaseSelectProofType with the pupil's first name.
                                    ' The ElseIf then tests the selected proof's own LengthValue
                                    ' against DateUpload.
                                    If b2 = "True" Then
                                        Return New ServerReplyContext(New Exception(String.Format(Models.XperiosStrings.PleaseSelectProofType, iPupilProgress.Pupil.Firstname)))
                                    ElseIf DateDiff(DateInterval.Day, iPupilProgress.Pupil.DateUpload, iPupilProgress.Pupil.CustomFieldVale2173.LengthValue(iPupilProgress.Pupil.CustomFieldVale2173.LengthUnitDays)) > 0 Then
                                        Return New ServerReplyContext(New Exception(String.Format(Models.XperiosStrings.UploadThisProof, iPupilProgress.Pupil.Firstname, CheckProof)))
                                    End If

                                    ' Mandate is copied from Payer2IsMandate only once both proof
                                    ' checks have passed for this pupil.
                                    InvoiceSummaryViewModel.Mandate = iPupilProgress.Payer2IsMandate
                                End If
                            Next
                        End If
                    Next

                    Dim GenerateInvoiceBeginningOfTermServerReply = Await iPupilActivityViewModel.Debtor_LKViewModel.GenerateInvoiceBeginningOfTermAsync(InvoiceSummaryViewModelCollection, Nothing)
                    ' Only the exception is carried into a new ServerReplyContext, so any other
                    ' reply details are dropped.
                    If GenerateInvoiceBeginningOfTermServerReply.Exception IsNot Nothing Then Return New ServerReplyContext(GenerateInvoiceBeginningOfTermServerReply.Exception)

                Next

            End If

            ' The old invoice is rebuilt from the source pay model, marked Void and sent with
            ' PutVoidAsync. The returned exchange entries must be applied before the new invoice
            ' is posted.
            Dim PayRequestModel = Await PayModelBuildRequestModelAsync(EventTransferViewModel.SourceEventDelegateViewModel.PayModel)
            PayRequestModel.Status = Models.DLInvoiceModel.StatusEnum.Void

            Dim DLInvoiceProxy As New VelneNor.DLInvoiceProxy
            Dim SDKServerReply As SDKReply = Await DLInvoiceProxy.PutVoidAsync(XperiosViewModel.CurrentDataLoadExchange, PayRequestModel)

            If SDKServerReply.UMDException IsNot Nothing Then Return SDKServerReply.ToServerReplyContext

            Dim ApplyDLExchangeCollection = Await XperiosViewModel.CurrentDataLoadExchange.ApplyDLExchangeCollectionAsync(SDKServerReply.DLExchangeModelCollection)
            If Not ApplyDLExchangeCollection.IsReplyOK Then Return ApplyDLExchangeCollection.ToServerReplyContext

            ' The request now becomes the new invoice built from PayList and the source teacher.
            ' Its InvoiceNo is used later for the payment contra references.
            PayRequestModel = Await CreateDLInvoiceModelAsync(PayList, EventTransferViewModel.SourceEventDelegateViewModel.PupilActivityViewModel.Teacher_LKViewModel)

            ' Product lines are renumbered from 1 in collection order, so three lines get LineNo
            ' 1, 2 and 3 whatever they held before.
            Dim Countant = 0
            For Each item In PayRequestModel.DLInvoiceProductRate8VatModelcollection
                Countant = Countant + 1
                item.LineNo = Countant
            Next

            'Create Invoice
            SDKServerReply = Await DLInvoiceProxy.PostAsync(XperiosViewModel.CurrentDataLoadExchange, PayRequestModel)

            If SDKServerReply.UMDException IsNot Nothing Then Return SDKServerReply.ToServerReplyContext

            ' Existing exchange entries flagged IsHeaderType are set to the Header type before the
            ' post reply's entries are applied.
            For Each item In XperiosViewModel.CurrentDataLoadExchange.DLExchangeModelCollection
                If item.IsHeaderType Then item.Type = VelneNor.DLExchangeModel.TypeEnum.Header
            Next

            ApplyDLExchangeCollection = Await XperiosViewModel.CurrentDataLoadExchange.ApplyDLExchangeCollectionAsync(SDKServerReply.DLExchangeModelCollection)
            If Not ApplyDLExchangeCollection.IsReplyOK Then Return ApplyDLExchangeCollection.ToServerReplyContext

            'Search for Transit Account
            Dim LKAccountProxy As LKAccountProxy = New LKAccountProxy
            ' Payments are booked against the account whose external code is "Transit". A failed
            ' lookup stops the method before any payment is posted.
            Dim LKAccountlookupServerReply = Await LKAccountProxy.LKAccountLookupByExternalCodeAsync("Transit")
            If LKAccountlookupServerReply.Exception IsNot Nothing Then Return LKAccountlookupServerReply.ToServerReplyContext
            Dim LKAccountModel = LKAccountlookupServerReply.Model

            'Payment Upload
            For Each IPayModel In EventTransferViewModel.SourceEventDelegateViewModel.PayModel.DLEventDelegateModelList
                Dim DLPaymentModel As DLPaymentModel = New DLPaymentModel

                DLPaymentModel.Account = LKAccountModel.ID

                ' Both references carry a "T" prefix, for example InvoiceNo 1045 gives
                ' ContraInvoice "T1045" and InvoiceLineNo 3 gives ReceiptNo "T3".
                DLPaymentModel.ContraInvoice = "T" & PayRequestModel.InvoiceNo
                DLPaymentModel.ReceiptNo = "T" & IPayModel.InvoiceLineNo.ToString
                DLPaymentModel.ReceiptDate = Now.Date

                ' The transaction amount is negated, so a 50.00 delegate line posts a -50.00
                ' direct credit card payment dated today with no time part.
                DLPaymentModel.Amount = IPayModel.TransAmt * -1
                DLPaymentModel.PayType = DLPaymentModel.PayTypeEnum.DirectCreditCard

                Dim DLPosting = Await DLPaymentModel.PostDLPaymentAsync()
                ' Payments post one at a time, so a failure leaves earlier payments of the loop
                ' already posted.
                If DLPosting.IsReplyOK = False Then Return DLPosting.ToServerReplyContext
            Next
        End If

        Return New ServerReplyContext

    End Function


    ''' <summary>
    ''' Queues a transfer notice to the payer. Contact details come from the service type lookup and
    ''' fall back to the current configuration. Activities that are neither group nor direct tuition
    ''' types return without sending.
    ''' </summary>
    Private Async Function SendTransferEmailAsync(ToPupilActivityViewModel As IPupilActivityViewModel, TransferFromDsc As String, TransferToDsc As String) As Task

        Await ToPupilActivityViewModel.LoadLookupDebtorAsync()

        Dim _EnquiryTeleNo As String
        Dim _FromEmail As String
        Dim _ReplyEmail As String
        Dim CommunicationLinkType As CommunicationInfoModel.CommunicationLinkTypeEnum
        If ToPupilActivityViewModel.IsGroupServiceType Then

            CommunicationLinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.LKGroup

            Dim GroupMemberViewModel = DirectCast(ToPupilActivityViewModel, GroupMemberViewModel)

            _EnquiryTeleNo = GroupMemberViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            _FromEmail = GroupMemberViewModel.ServiceType_ServiceTypeLK.FromEmail
            _ReplyEmail = GroupMemberViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        ElseIf ToPupilActivityViewModel.IsDirectTuitionServiceType Then

            CommunicationLinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.DirectTuition

            Dim TuitionApplicantViewModel = DirectCast(ToPupilActivityViewModel, TuitionApplicantViewModel)

            _EnquiryTeleNo = TuitionApplicantViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            _FromEmail = TuitionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail
            _ReplyEmail = TuitionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        Else
            Return
        End If

        If _EnquiryTeleNo = String.Empty Then _EnquiryTeleNo = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
        ' An empty sender falls back to the configured FromEmail, and if that is empty too, to the
        ' current user's contact email.
        If _FromEmail = String.Empty Then _FromEmail = If(XperiosViewModel.CurrentConfiguration.FromEmail = String.Empty, XperiosViewModel.CurrentUserModel.ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail)
        If _ReplyEmail = String.Empty Then _ReplyEmail = XperiosViewModel.CurrentConfiguration.ReplyEmail

        Await ToPupilActivityViewModel.LoadLookupDebtorAsync()

        ' The default "your" is used when the debtor is the pupil. Otherwise it becomes the
        ' pupil's FirstName followed by "'s ", so the subject reads like "Notification of Sam's
        ' Transfer".
        Dim _PupilName As String = "your"
        Dim _ParentName As String
        Dim _ParentEmail As String = ToPupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Email

        _ParentName = ToPupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.FirstName
        ' A first name shorter than two characters is replaced by Title and LastName joined with a
        ' space.
        If _ParentName.Length < 2 Then _ParentName = ToPupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Title.CombineWithSpace(ToPupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.LastName)

        If ToPupilActivityViewModel.Debtor <> ToPupilActivityViewModel.PupilID Then
            _PupilName = ToPupilActivityViewModel.FirstName & "'s "
        End If

        ' When the payer has no email address, nothing is queued.
        If _ParentEmail <> "" Then

            Dim _Subject As String = $"Notification of {_PupilName} Transfer"
            ' Eight fields are joined with "|" in a fixed order: parent name, pupil name, from,
            ' to, portal address, business name, reply email and enquiry phone.
            Dim _EmailMerge As String = $"{_ParentName}|{_PupilName}|{TransferFromDsc}|{TransferToDsc}|{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{_ReplyEmail}|{_EnquiryTeleNo}"


            ' The contact is queued with the group member transfer template, linked to the pupil,
            ' the debtor, the service type, the link type and the activity.
            Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, _FromEmail, _ParentEmail, _Subject, MessageContentTemplateModel.MessageContentTypeEnum.EmailNotificationGroupMemberTransfer,
               CType(ToPupilActivityViewModel.PupilID, Guid), ToPupilActivityViewModel.Debtor, ToPupilActivityViewModel.ServiceType, _EmailMerge, CommunicationLinkType, ToPupilActivityViewModel.ActivityID)

        End If

    End Function

    ''' <summary>
    ''' Sends the same transfer template to each teacher in the activity's TeacherSummaryList. For
    ''' group types the contact details come from LKServiceTypeViewModel, and TransferToDsc is
    ''' replaced by the activity rate description.
    ''' </summary>
    Private Async Function SendTransferToTeacherEmailAsync(ToPupilActivityViewModel As IPupilActivityViewModel, TransferFromDsc As String, TransferToDsc As String) As Task

        Await ToPupilActivityViewModel.LoadLookupDebtorAsync()

        Dim _EnquiryTeleNo As String
        Dim _FromEmail As String
        Dim _ReplyEmail As String
        If ToPupilActivityViewModel.IsGroupServiceType Then

            Dim GroupMemberViewModel = DirectCast(ToPupilActivityViewModel, GroupMemberViewModel)

            _EnquiryTeleNo = ToPupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo
            _FromEmail = ToPupilActivityViewModel.LKServiceTypeViewModel.FromEmail
            _ReplyEmail = ToPupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail

            TransferToDsc = GroupMemberViewModel.ActivityRate_ActivityRateDsc
        ElseIf ToPupilActivityViewModel.IsDirectTuitionServiceType Then

            Dim TuitionApplicantViewModel = DirectCast(ToPupilActivityViewModel, TuitionApplicantViewModel)

            _EnquiryTeleNo = TuitionApplicantViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            _FromEmail = TuitionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail
            _ReplyEmail = TuitionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        Else
            Return
        End If

        If _EnquiryTeleNo = String.Empty Then _EnquiryTeleNo = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
        If _FromEmail = String.Empty Then _FromEmail = If(XperiosViewModel.CurrentConfiguration.FromEmail = String.Empty, XperiosViewModel.CurrentUserModel.ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail)
        If _ReplyEmail = String.Empty Then _ReplyEmail = XperiosViewModel.CurrentConfiguration.ReplyEmail

        ' Teachers get the pupil's full name, unlike the payer notice, which uses the possessive
        ' first name.
        Dim _PupilName = $"{ToPupilActivityViewModel.FirstName} {ToPupilActivityViewModel.LastName}"
        ' A missing teacher list ends the method quietly, and teachers with an empty WorkEmail are
        ' skipped one by one.
        If ToPupilActivityViewModel.TeacherSummaryList Is Nothing Then Return

        For Each iTeacherSummary In ToPupilActivityViewModel.TeacherSummaryList

            If iTeacherSummary.WorkEmail = String.Empty Then Continue For

            Dim _Subject As String = $"Notification of {_PupilName} Transfer"
            Dim _EmailMerge As String = $"{iTeacherSummary.FirstName}|{_PupilName}|{TransferFromDsc}|{TransferToDsc}|{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{_ReplyEmail}|{_EnquiryTeleNo}"

            ' Each teacher contact is linked to the TeacherID only. Debtor and service type are
            ' passed as Nothing, and link type and activity are left out.
            Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, _FromEmail, iTeacherSummary.WorkEmail, _Subject, MessageContentTemplateModel.MessageContentTypeEnum.EmailNotificationGroupMemberTransfer,
               iTeacherSummary.TeacherID, Nothing, Nothing, _EmailMerge)

        Next

    End Function


#End Region


#Region " GroupMemberViewModelCollection Method Class "

    ''' <summary>
    ''' Returns the purchase lookup reply for the debtor directly. The Using block disposes the
    ''' proxy once the awaited call completes.
    ''' </summary>
    Public Async Function LoadPurchasesLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerReplyContext) Implements IPupilActivityViewModelCollection.LoadPurchasesLookupByDebtorAsync

        Using PurchaseProxy As New PurchaseProxy
            Return Await PurchaseProxy.PurchaseLookupByDebtorAsync(Debtor)
        End Using

    End Function

#End Region

End Class
