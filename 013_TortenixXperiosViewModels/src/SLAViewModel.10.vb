' Prepares and sends requests for a school's contacts to sign an SLA, and loads the hire, purchase
' and tuition data tied to the SLA's academic and financial year. EnsureSchoolLoadedAsync must run
' before SendSLASignRequestAsync, because the send path reads Me.SchoolViewModel, its
' ContactViewModel and that contact's association collection. SendSLASignRequestAsync chooses the
' recipients and passes each one to SendSLASignInRequestItemAsync, which saves a web link and then
' queues an email contact activity. The three LoadRelated methods share one pattern: fill a debtor
' collection, load each matching activity plan's detail, then stamp its bookings with this SLA and
' its type code.
Imports System.Reflection.Metadata
Imports Tortenix.Xperios.Client.Utils
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel


    ''' <summary>
    ''' Returns the failing reply of whichever lookup fails, after showing an error titled for that
    ''' step. Otherwise it returns a newly constructed ServerReplyContext, including when a school
    ''' view model was already present and nothing was loaded.
    ''' </summary>
    Protected Friend Async Function EnsureSchoolLoadedAsync() As Task(Of ServerReplyContext)
        Dim rVal As ServerReplyContext
        If Me.SchoolViewModel Is Nothing Then 'Load the School
            ' When opened from a contact, the parent's school view model is reused rather than
            ' loaded again.
            If TypeOf ParentViewModel Is ContactViewModel Then
                Me.SchoolViewModel = CType(ParentViewModel, ContactViewModel).SchoolViewModel
            Else
                ' The steps run in order: the contact, then its association lookups, then the
                ' school. SendSLASignRequestAsync later reads those associations through
                ' SchoolViewModel.ContactViewModel.
                Dim contactVM As New ContactViewModel(Me.RootViewModel, Me, False)
                contactVM.ID = Me.ContactID
                Dim repSC = Await contactVM.GetLookupItemAsync()
                If repSC.Success Then
                    repSC = Await contactVM.LoadContactAssociationLookupsAsync()
                    If repSC.Success Then
                        ' The school is keyed by the SLA's ContactID. Me.SchoolViewModel is
                        ' assigned before its own lookup runs, so a failed school lookup still
                        ' leaves it set, and a later call skips loading.
                        Me.SchoolViewModel = New SchoolViewModel(False, RootViewModel, Me, False)
                        Me.SchoolViewModel.ID = Me.ContactID
                        ' Attaching the already loaded contact gives the school access to the
                        ' association collection without a second fetch.
                        Me.SchoolViewModel.ContactViewModel = contactVM
                        repSC = Await Me.SchoolViewModel.GetLookupItemAsync()
                        If Not repSC.Success Then
                            BaseViewModel.DisplayErrorMessage("Get School", repSC.ErrorContext)
                            rVal = repSC
                            Return rVal
                        End If
                    Else
                        BaseViewModel.DisplayErrorMessage("Get Associations", repSC.ErrorContext)
                        rVal = repSC
                        Return rVal
                    End If
                Else
                    BaseViewModel.DisplayErrorMessage("Get Contact", repSC.ErrorContext)
                    rVal = repSC
                    Return rVal
                End If
            End If
        End If
        rVal = New ServerReplyContext
        Return rVal
    End Function


    Public Async Function SendSLASignRequestAsync() As Task(Of ServerReplyContext)
        Dim rVal As New ServerReplyContext
        ' This value is passed into the parameter named EnquiryTelNo, and it becomes the fifth
        ' pipe field of the email content.
        Dim signingName = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
        ' The configured sender is used unless it is empty, in which case the signed-in user's
        ' email is used instead.
        Dim fromEmail = If(XperiosViewModel.CurrentConfiguration.FromEmail = "",
                                        XperiosViewModel.CurrentUserModel.ContactModel.Email,
                                        XperiosViewModel.CurrentConfiguration.FromEmail)
        Dim replyEmail = XperiosViewModel.CurrentConfiguration.ReplyEmail
        Dim contactEmailSent = False

        If Me.SchoolViewModel.ContactViewModel.ContactAssociationViewModelCollection IsNot Nothing Then  'Associated Contacts
            ' Only associations that are marked SignSLAs and have an email are sent to. VB's
            ' string "<>" treats Nothing as "", so a Nothing email is skipped as well.
            For Each CAVM As ContactAssociationViewModel In Me.SchoolViewModel.ContactViewModel.ContactAssociationViewModelCollection.VmFilteredList
                If CAVM.SignSLAs AndAlso
                    (CAVM.Email <> "") Then
                    Dim name = CAVM.ChildContactID_FirstName
                    ' A first name shorter than two characters falls back to title plus surname,
                    ' so a first name of "J" with title "Mrs" and surname "Smith" becomes "Mrs
                    ' Smith".
                    If name.Length < 2 Then
                        name = CAVM.ChildContactID_Title + " " + CAVM.ChildContactID_LastName
                    End If
                    ' Each association gets its own web link and email, with the association's
                    ' child contact ID as the recipient.
                    Dim repLink = Await SendSLASignInRequestItemAsync(Me.SchoolViewModel, name, replyEmail, signingName, fromEmail, CAVM.Email, CAVM.ChildContactID)
                    rVal = repLink
                    If Not repLink.Success Then
                        ' The first failure stops the loop, and emails already queued for earlier
                        ' associations stay queued.
                        Return rVal
                    End If
                    contactEmailSent = True
                End If
            Next
        End If

        ' The school contact's own address is used only when no association was emailed, it has an
        ' email, and the configuration allows a generic SLA email.
        If Not contactEmailSent AndAlso Me.SchoolViewModel.ContactViewModel.Email <> "" AndAlso XperiosViewModel.CurrentConfiguration.UseGenericEmailForSLA Then  'Contact
            Dim repLink = Await SendSLASignInRequestItemAsync(Me.SchoolViewModel, Me.SchoolViewModel.ContactViewModel.ContactName, replyEmail, signingName, fromEmail, Me.SchoolViewModel.ContactViewModel.Email, Me.SchoolViewModel.ID)
            rVal = repLink
            If Not repLink.Success Then
                Return rVal
            End If
            contactEmailSent = True
        End If
        ' When no email was sent, rVal is still the initial ServerReplyContext, so the caller gets
        ' that reply after the message is shown.
        If Not contactEmailSent Then
            BaseViewModel.DisplayMessage("Send SLA Request", "Can't send email as no available Associated Contact with an Email and the Sign SLA permission.  Please ensure an associate of the school has both an Email and can sign an SLA")
        End If
        Return rVal
    End Function

    ''' <summary>
    ''' Returns the web-link save reply if that save fails, the contact-activity reply if that
    ''' fails, and otherwise a new ServerReplyContext.
    ''' </summary>
    Private Async Function SendSLASignInRequestItemAsync(ByVal SchoolViewModel As SchoolViewModel,
                                                         ByVal ContactName As String,
                                                         ByVal ReplyEmail As String,
                                                         ByVal EnquiryTelNo As String,
                                                         ByVal FromEmail As String,
                                                         ByVal ToEmail As String,
                                                         ByVal RecipientID As Guid) As Task(Of ServerReplyContext)
        Dim rVal As New ServerReplyContext
        ' The link gets a fresh GUID, is keyed to this SLA, stores the recipient ID as its info,
        ' and expires 30 days after the current local time.
        Dim newWebLinkProxy As New WebLinkProxy
        'Create a Weblink
        Dim wl As New WebLinkModel With {.WebLink = Guid.NewGuid(),
                                 .WebLinkType = CInt(CommunicationInfoModel.CommunicationLinkTypeEnum.RequestSLASigning),
                                .WebLinkKey = Me.SLA,
                                .WebLinkInfo = RecipientID.ToString,
                                .ExpiresDateTime = Date.Now.AddDays(30)}
        ' The link is saved before the email is built, because the email's URL carries wl.WebLink
        ' and that link must already exist when the recipient opens it.
        Dim repWLCM = Await newWebLinkProxy.UpdateWebLinkModelAsync(wl)

        If repWLCM.Success Then
            ' A non-empty SLASignRequestSubject from the configuration replaces the default
            ' subject built from the business name.
            Dim subject As String = $"Request to Sign SLA from {XperiosViewModel.CurrentConfiguration.BusinessName}"
            If XperiosViewModel.CurrentConfiguration.SLASignRequestSubject <> "" Then
                subject = XperiosViewModel.CurrentConfiguration.SLASignRequestSubject
            End If
            ' This is the portal address for the live or test environment and customer prefix,
            ' followed by /Admin/weblink/, the customer ID and the new link GUID as the weblink
            ' query value.
            Dim weblink = $"{Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Admin/weblink/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString}?weblink={wl.WebLink.ToString}"
            ' The placeholders are out of order on purpose: the result reads
            ' address/contactassociation/viewprintsla/customerID/SLA/AcademicYear/FinancialYear/1.
            Dim slaLink As String = String.Format("{0}/contactassociation/{5}/{1}/{2}/{3}/{4}/1",
                                                  Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix),
                                                  XperiosViewModel.CurrentCustomerModel.CustomerID.ToString,
                                                  Me.SLA.ToString,
                                                  Me.AcademicYear.ToString,
                                                  Me.FinancialYear.ToString,
                                                  "viewprintsla")
            ' The content is six pipe-separated fields in a fixed order: name, web link, business
            ' name, reply email, the EnquiryTelNo value and SLA link.
            Dim content As String = $"{ContactName}|{weblink}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{ReplyEmail}|{EnquiryTelNo}|{slaLink}"
            ' The email is recorded as a contact activity on the passed school's collection,
            ' linked to the school contact, the recipient, the RequestSLASigning link type and
            ' this SLA.
            Dim repC = Await SchoolViewModel.ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, ToEmail, subject,
                                                                  MessageContentTemplateModel.MessageContentTypeEnum.EmailBody, SchoolViewModel.ContactViewModel.ID,
                                                                  RecipientID, Nothing, content, CommunicationInfoModel.CommunicationLinkTypeEnum.RequestSLASigning, Me.SLA, Nothing, Nothing)
            If Not repC.Success Then
                BaseViewModel.DisplayErrorMessage("Request SLA Signing - Add Contact Activity", repC.ErrorContext.Message)
                Return repC
            End If
            ' Once the activity is queued, the root view model is flagged as modified.
            SchoolViewModel.RootViewModel.Modified = True
        Else
            BaseViewModel.DisplayErrorMessage("Request SLA Signing - Create Web Link", repWLCM.ErrorContext.Message)
            rVal = repWLCM
            Return rVal
        End If
        Return rVal
    End Function


    Public Async Function LoadRelatedHireDataAsync() As Task
        ' The school's hire charges of the SLA's year, which ShowSLAHire and the totals read.
        Dim HireCollection As New Debtor_SelectSLAHireViewModelCollection(Me.RootViewModel, Me)
        ' The collection is filled completely before it replaces the current one, so the property
        ' never points at a half-loaded collection.
        Await HireCollection.GetItemsAsync(Me.ContactID, Me.AcademicYear, Me.FinancialYear)
        Me.Debtor_SelectSLAHireViewModelCollection = HireCollection

        'Get the activity and then the ActivityPlan
        For Each lkAYT As LKAcademicYearTermViewModel In Me.RootViewModel.LKAcademicYearTermViewModelCollection.VmList
            'set the current year/term for the activityplan lookup
            If lkAYT.AcademicYear = Me.AcademicYear AndAlso lkAYT.FinancialYear = Me.FinancialYear Then
                ' This runs for every term lookup whose academic and financial year match the
                ' SLA's. When several terms match, each hire plan's detail is loaded once per
                ' term, and OverRideAYTermID ends up holding the last matching term's ID.
                For Each PAVM As ActivityPlanViewModel In Me.SchoolViewModel.ActivityPlanViewModelCollection.VmFilteredList.Where(Function(ap) ap.ActivityPlanType = ActivityPlanModel.ActivityPlanTypeEnum.Hire)
                    If PAVM.AcademicYear = Me.AcademicYear AndAlso
                       PAVM.FinancialYear = Me.FinancialYear AndAlso
                       PAVM.ActivityPlanDetailViewModel IsNot Nothing Then
                        ' The agreement's SLA and years are set before the detail load, so that
                        ' load works against this SLA's period.
                        PAVM.OverRideAYTermID = lkAYT.ID
                        'Load the hire info
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing Then
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.SLA = Me.SLA
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.AcademicYear = Me.AcademicYear
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.FinancialYear = Me.FinancialYear
                        End If
                        Dim rsc = Await PAVM.ActivityPlanDetailViewModel.LoadRelatedHireDataAsync
                        ' A failed load ends the whole method and skips any remaining plans and
                        ' terms. The exception is an inactive plan, whose failure is ignored.
                        If Not rsc.Success AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanModel.Status <> ActivityPlanModel.ActivityPlanStatus.NotApplicable_Inactive Then
                            Exit Function
                        End If
                        'set the sla for the Bookings directly so that the unallocated can be processed
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection IsNot Nothing Then
                            ' Both agreement bookings and unallocated bookings are given this SLA
                            ' and its type code, so the unallocated ones can be processed under
                            ' it.
                            For Each bkVM As BookingViewModel In PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                        'set the Unestablished Bookings SLA
                        If PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection IsNot Nothing Then
                            For Each rrIPAVM As IPupilActivityViewModel In PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection.VmIpupilActivityList
                                ' DirectCast needs every unallocated entry to be a
                                ' BookingViewModel; any other type throws InvalidCastException.
                                Dim bkVM = DirectCast(rrIPAVM, BookingViewModel)
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                    End If
                Next
            End If
        Next

    End Function

    Public Async Function LoadRelatedPurchaseDataAsync() As Task
        ' The school's purchase charges of the SLA's year, which ShowSLAPurchase and the totals read.
        Dim PurchaseCollection As New Debtor_SelectSLAPurchaseViewModelCollection(Me.RootViewModel, Me)
        Await PurchaseCollection.GetItemsAsync(Me.ContactID, Me.AcademicYear, Me.FinancialYear)
        Me.Debtor_SelectSLAPurchaseViewModelCollection = PurchaseCollection
        'Get the activity and then the ActivityPlan
        For Each lkAYT As LKAcademicYearTermViewModel In Me.RootViewModel.LKAcademicYearTermViewModelCollection.VmList
            'set the current year/term for the activityplan lookup
            If lkAYT.AcademicYear = Me.AcademicYear AndAlso lkAYT.FinancialYear = Me.FinancialYear Then
                ' This follows the same flow as the hire loader, but it covers PurchaseAgreement
                ' plans and calls the detail's purchase loader instead.
                For Each PAVM As ActivityPlanViewModel In Me.SchoolViewModel.ActivityPlanViewModelCollection.VmFilteredList.Where(Function(ap) ap.ActivityPlanType = ActivityPlanModel.ActivityPlanTypeEnum.PurchaseAgreement)
                    If PAVM.AcademicYear = Me.AcademicYear AndAlso
                       PAVM.FinancialYear = Me.FinancialYear AndAlso
                       PAVM.ActivityPlanDetailViewModel IsNot Nothing Then
                        PAVM.OverRideAYTermID = lkAYT.ID
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing Then
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.SLA = Me.SLA
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.AcademicYear = Me.AcademicYear
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.FinancialYear = Me.FinancialYear
                        End If
                        Dim rsc = Await PAVM.ActivityPlanDetailViewModel.LoadRelatedPurchaseDataAsync
                        ' A failed load from a plan that is not inactive ends the method, and
                        ' every plan after it is left without its SLA stamping.
                        If Not rsc.Success AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanModel.Status <> ActivityPlanModel.ActivityPlanStatus.NotApplicable_Inactive Then
                            Exit Function
                        End If
                        'set the sla for the Bookings directly so that the unallocated can be processed
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection IsNot Nothing Then
                            For Each bkVM As BookingViewModel In PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                        'set the Unestablished Bookings SLA
                        If PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection IsNot Nothing Then
                            For Each rrIPAVM As IPupilActivityViewModel In PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection.VmIpupilActivityList
                                ' As in the hire loader, each unallocated entry has to be a
                                ' BookingViewModel for this cast to work.
                                Dim bkVM = DirectCast(rrIPAVM, BookingViewModel)
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                    End If
                Next
            End If
        Next

    End Function

    Public Async Function LoadRelatedTuitionDataAsync() As Task
        ' The school's tuition sessions of the SLA's year (every service type, this SLA's status), which
        ' ShowSLATuition and the totals read; RefreshSLAStructures clears them for the next selection.
        Dim TuitionCollection As New Debtor_SelectSLATuitionViewModelCollection(Me.RootViewModel, Me)
        ' Guid.Empty and Me.Status are passed as the extra filter arguments that the hire and
        ' purchase collections do not take.
        Await TuitionCollection.GetItemsAsync(Me.ContactID, Me.AcademicYear, Me.FinancialYear, Guid.Empty, Me.Status)
        Me.Debtor_SelectSLATuitionViewModelCollection = TuitionCollection
        'Get the students and then the ActivityPlan Delivery
        For Each APVM As ActivityPlanViewModel In Me.SchoolViewModel.ActivityPlanViewModelCollection.VmFilteredList.Where(Function(ap) ap.ActivityPlanType = ActivityPlanModel.ActivityPlanTypeEnum.Tuition)
            If APVM.ActivityPlanDetailViewModel IsNot Nothing Then
                'Add the LK and load unestablished bookings
                For Each lkAYTVM As LKAcademicYearTermViewModel In Me.RootViewModel.LKAcademicYearTermViewModelCollection.VmList
                    If lkAYTVM.AcademicYear = Me.AcademicYear AndAlso lkAYTVM.FinancialYear = Me.FinancialYear Then
                        Dim rs = Await APVM.ActivityPlanDetailViewModel.LoadRelatedTuitionDataAsync(lkAYTVM)   'Load all related data.
                        ' An inactive plan's failure is skipped, but any other failure ends the
                        ' method before the remaining plans are processed.
                        If Not rs.Success AndAlso APVM.ActivityPlanDetailViewModel.ActivityPlanModel.Status <> ActivityPlanModel.ActivityPlanStatus.NotApplicable_Inactive Then
                            Exit Function
                        End If
                    End If
                Next

            End If
            'set the Unestablished Bookings SLA
            If APVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection IsNot Nothing Then
                ' Only unallocated bookings are stamped here, and this happens even when no term
                ' matched the SLA's years.
                For Each rrIPAVM As IPupilActivityViewModel In APVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection.VmIpupilActivityList
                    Dim bkVM = DirectCast(rrIPAVM, BookingViewModel)
                    bkVM.SLA = Me.SLA
                    bkVM.SetupTypeCode = Me.SLATypeCode
                Next
            End If
        Next

    End Function

End Class
