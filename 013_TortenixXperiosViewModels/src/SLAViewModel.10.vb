Imports System.Reflection.Metadata
Imports Tortenix.Xperios.Client.Utils
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel


    ''' <summary>
    ''' If the parent is a ContactViewModel, its SchoolViewModel is reused. Otherwise the
    ''' contact, then its associations, then the school are loaded in turn. The first failing
    ''' step shows an error and its reply is returned. An already loaded school, or full
    ''' success, returns a new empty reply.
    ''' </summary>
    Protected Friend Async Function EnsureSchoolLoadedAsync() As Task(Of ServerReplyContext)
        Dim rVal As ServerReplyContext
        If Me.SchoolViewModel Is Nothing Then 'Load the School
            If TypeOf ParentViewModel Is ContactViewModel Then
                Me.SchoolViewModel = CType(ParentViewModel, ContactViewModel).SchoolViewModel
            Else
                Dim contactVM As New ContactViewModel(Me.RootViewModel, Me, False)
                contactVM.ID = Me.ContactID
                Dim repSC = Await contactVM.GetLookupItemAsync()
                If repSC.Success Then
                    ' Associations are loaded here because SendSLASignRequestAsync reads this
                    ' contact's association list to pick the signers.
                    repSC = Await contactVM.LoadContactAssociationLookupsAsync()
                    If repSC.Success Then
                        Me.SchoolViewModel = New SchoolViewModel(False, RootViewModel, Me, False)
                        ' The school is looked up with the contact's ID.
                        Me.SchoolViewModel.ID = Me.ContactID
                        ' The contact is attached so the send methods can read its email, name
                        ' and associations through the school.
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


    ''' <summary>
    ''' Each associated contact with SignSLAs and a non-empty email gets its own request.
    ''' Sending stops at the first failure, and contacts already emailed are not rolled back.
    ''' The reply from the last send is returned, or an empty reply if nothing was sent.
    ''' </summary>
    Public Async Function SendSLASignRequestAsync() As Task(Of ServerReplyContext)
        Dim rVal As New ServerReplyContext
        ' The enquiry phone number is passed on as the EnquiryTelNo argument.
        Dim signingName = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
        ' An empty configured FromEmail falls back to the signed-in user's own email.
        Dim fromEmail = If(XperiosViewModel.CurrentConfiguration.FromEmail = "",
                                        XperiosViewModel.CurrentUserModel.ContactModel.Email,
                                        XperiosViewModel.CurrentConfiguration.FromEmail)
        Dim replyEmail = XperiosViewModel.CurrentConfiguration.ReplyEmail
        Dim contactEmailSent = False

        If Me.SchoolViewModel.ContactViewModel.ContactAssociationViewModelCollection IsNot Nothing Then  'Associated Contacts
            For Each CAVM As ContactAssociationViewModel In Me.SchoolViewModel.ContactViewModel.ContactAssociationViewModelCollection.VmFilteredList
                If CAVM.SignSLAs AndAlso
                    (CAVM.Email <> "") Then
                    Dim name = CAVM.ChildContactID_FirstName
                    ' A first name shorter than 2 characters, such as the initial "J", is
                    ' replaced by title and last name, e.g. "Mrs Smith".
                    If name.Length < 2 Then
                        name = CAVM.ChildContactID_Title + " " + CAVM.ChildContactID_LastName
                    End If
                    Dim repLink = Await SendSLASignInRequestItemAsync(Me.SchoolViewModel, name, replyEmail, signingName, fromEmail, CAVM.Email, CAVM.ChildContactID)
                    rVal = repLink
                    If Not repLink.Success Then
                        Return rVal
                    End If
                    contactEmailSent = True
                End If
            Next
        End If

        ' The school's general address is used only when no associate was emailed and
        ' UseGenericEmailForSLA is on.
        If Not contactEmailSent AndAlso Me.SchoolViewModel.ContactViewModel.Email <> "" AndAlso XperiosViewModel.CurrentConfiguration.UseGenericEmailForSLA Then  'Contact
            ' The recipient ID here is the school's ID, not a person's.
            Dim repLink = Await SendSLASignInRequestItemAsync(Me.SchoolViewModel, Me.SchoolViewModel.ContactViewModel.ContactName, replyEmail, signingName, fromEmail, Me.SchoolViewModel.ContactViewModel.Email, Me.SchoolViewModel.ID)
            rVal = repLink
            If Not repLink.Success Then
                Return rVal
            End If
            contactEmailSent = True
        End If
        If Not contactEmailSent Then
            BaseViewModel.DisplayMessage("Send SLA Request", "Can't send email as no available Associated Contact with an Email and the Sign SLA permission.  Please ensure an associate of the school has both an Email and can sign an SLA")
        End If
        Return rVal
    End Function

    ''' <summary>
    ''' The web link is stored before any email is queued. If storing it fails, no activity is
    ''' added and that failure is returned. Each call makes a new Guid, so every recipient gets
    ''' a separate link tied to their RecipientID. The link expires 30 days from the local time
    ''' of sending.
    ''' </summary>
    Private Async Function SendSLASignInRequestItemAsync(ByVal SchoolViewModel As SchoolViewModel,
                                                         ByVal ContactName As String,
                                                         ByVal ReplyEmail As String,
                                                         ByVal EnquiryTelNo As String,
                                                         ByVal FromEmail As String,
                                                         ByVal ToEmail As String,
                                                         ByVal RecipientID As Guid) As Task(Of ServerReplyContext)
        Dim rVal As New ServerReplyContext
        Dim newWebLinkProxy As New WebLinkProxy
        'Create a Weblink
        Dim wl As New WebLinkModel With {.WebLink = Guid.NewGuid(),
                                 .WebLinkType = CInt(CommunicationInfoModel.CommunicationLinkTypeEnum.RequestSLASigning),
                                .WebLinkKey = Me.SLA,
                                .WebLinkInfo = RecipientID.ToString,
                                .ExpiresDateTime = Date.Now.AddDays(30)}
        Dim repWLCM = Await newWebLinkProxy.UpdateWebLinkModelAsync(wl)

        If repWLCM.Success Then
            Dim subject As String = $"Request to Sign SLA from {XperiosViewModel.CurrentConfiguration.BusinessName}"
            If XperiosViewModel.CurrentConfiguration.SLASignRequestSubject <> "" Then
                subject = XperiosViewModel.CurrentConfiguration.SLASignRequestSubject
            End If
            ' The result has the form {portal}/Admin/weblink/{CustomerID}?weblink={Guid}.
            Dim weblink = $"{Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Admin/weblink/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString}?weblink={wl.WebLink.ToString}"
            ' Placeholder {5} comes first in the path, giving
            ' {portal}/contactassociation/viewprintsla/{CustomerID}/{SLA}/{AcademicYear}/{FinancialYear}/1.
            Dim slaLink As String = String.Format("{0}/contactassociation/{5}/{1}/{2}/{3}/{4}/1",
                                                  Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix),
                                                  XperiosViewModel.CurrentCustomerModel.CustomerID.ToString,
                                                  Me.SLA.ToString,
                                                  Me.AcademicYear.ToString,
                                                  Me.FinancialYear.ToString,
                                                  "viewprintsla")
            ' The fields are joined with "|" in a fixed order: name, web link, business name,
            ' reply email, enquiry number, SLA link. Moving one changes which value lands in
            ' each position.
            Dim content As String = $"{ContactName}|{weblink}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{ReplyEmail}|{EnquiryTelNo}|{slaLink}"
            Dim repC = Await SchoolViewModel.ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, ToEmail, subject,
                                                                  MessageContentTemplateModel.MessageContentTypeEnum.EmailBody, SchoolViewModel.ContactViewModel.ID,
                                                                  RecipientID, Nothing, content, CommunicationInfoModel.CommunicationLinkTypeEnum.RequestSLASigning, Me.SLA, Nothing, Nothing)
            ' The root is flagged as modified only on the path where the web link was stored.
            SchoolViewModel.RootViewModel.Modified = True
        Else
            BaseViewModel.DisplayErrorMessage("Request SLA Signing - Create Web Link", repWLCM.ErrorContext.Message)
            rVal = repWLCM
            Return rVal
        End If
        Return rVal
    End Function


    ''' <summary>
    ''' Loads the school's hire charges for this SLA's academic and financial year into
    ''' Debtor_SelectSLAHireViewModelCollection, which ShowSLAHire and the totals read.
    ''' </summary>
    Public Async Function LoadRelatedHireDataAsync() As Task
        Dim HireCollection As New Debtor_SelectSLAHireViewModelCollection(Me.RootViewModel, Me)
        Await HireCollection.GetItemsAsync(Me.ContactID, Me.AcademicYear, Me.FinancialYear)
        Me.Debtor_SelectSLAHireViewModelCollection = HireCollection
    End Function

    ''' <summary>
    ''' Loads the school's purchase charges for this SLA's years into Debtor_SelectSLAPurchaseViewModelCollection.
    ''' </summary>
    Public Async Function LoadRelatedPurchaseDataAsync() As Task
        Dim PurchaseCollection As New Debtor_SelectSLAPurchaseViewModelCollection(Me.RootViewModel, Me)
        Await PurchaseCollection.GetItemsAsync(Me.ContactID, Me.AcademicYear, Me.FinancialYear)
        Me.Debtor_SelectSLAPurchaseViewModelCollection = PurchaseCollection
    End Function

    ''' <summary>
    ''' Loads the school's tuition sessions for this SLA's years into Debtor_SelectSLATuitionViewModelCollection
    ''' (every service type, this SLA's status). RefreshSLAStructures clears it so the next selection reloads it.
    ''' </summary>
    Public Async Function LoadRelatedTuitionDataAsync() As Task
        Dim TuitionCollection As New Debtor_SelectSLATuitionViewModelCollection(Me.RootViewModel, Me)
        Await TuitionCollection.GetItemsAsync(Me.ContactID, Me.AcademicYear, Me.FinancialYear, Guid.Empty, Me.Status)
        Me.Debtor_SelectSLATuitionViewModelCollection = TuitionCollection
    End Function

End Class
