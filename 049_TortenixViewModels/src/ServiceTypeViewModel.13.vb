' Sends a service type's pending changes to a sync endpoint and fills the lookup lists its record
' card binds to. UpdateLKData reads the item model's change flags and either copies every editable
' field into a fresh syncServiceTypeModel for an update, or sends a delete keyed by ServiceType
' alone. LoadLookups fetches department, email template and user lookups in turn, guarded by
' LookupsLoaded. It wraps each returned model in a view model and raises property-changed
' notifications so that bound display-name properties re-read the new lists.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)


    ''' <summary>
    ''' Updates Lookup data prior to call to server
    ''' </summary>
    ''' <param name="ServiceTypeProxy"></param>
    ''' <returns></returns>
    Public Async Function UpdateLKData(ServiceTypeProxy As ServiceTypeProxy) As Threading.Tasks.Task
        ' The added-or-modified check comes first, so a model flagged both ways is sent as an
        ' update. A model with neither flag sends nothing, and the task completes at once.
        If Me.ItemModel.WasAddedOrModified Then
            ' The sync model holds the view model's property values as they are when this line
            ' runs, so edits made after the call starts are not included.
            Dim syncmodel As New syncServiceTypeModel
            syncmodel.ServiceType = Me.ServiceType
            syncmodel.ServiceTypeDsc = Me.ServiceTypeDsc


            syncmodel.ServiceTypeCategory = Me.ServiceTypeCategory
            syncmodel.Department = Me.Department
            syncmodel.TermsAndConditionsURL = Me.TermsAndConditionsURL
            syncmodel.TermsAndConditions = Me.TermsAndConditions
            syncmodel.FromEmail = Me.FromEmail
            syncmodel.ReplyEmail = Me.ReplyEmail
            syncmodel.EnquiryTelNo = Me.EnquiryTelNo
            syncmodel.OfferDiscountCodes = Me.OfferDiscountCodes
            syncmodel.OfferBursary = Me.OfferBursary
            syncmodel.Require2ndContact = Me.Require2ndContact
            syncmodel.EmailTemplateApplicationSuccess = Me.EmailTemplateApplicationSuccess
            syncmodel.EmailTemplateWelcomeMessage = Me.EmailTemplateWelcomeMessage
            syncmodel.EmailTemplateWithdrawalProcessed = Me.EmailTemplateWithdrawalProcessed
            syncmodel.EmailTemplateApplicationAccepted = Me.EmailTemplateApplicationAccepted
            syncmodel.EmailTemplateApplicationForApprovalSucesss = Me.EmailTemplateApplicationForApprovalSucesss
            syncmodel.EmailTemplateApplicationRejected = Me.EmailTemplateApplicationRejected
            syncmodel.EmailTemplateWaitingList = Me.EmailTemplateWaitingList
            syncmodel.EmailTemplateWaitingListInvitation = Me.EmailTemplateWaitingListInvitation
            syncmodel.EmailTemplateStudyOffer = Me.EmailTemplateStudyOffer
            syncmodel.EmailTemplateStudyAccepted = Me.EmailTemplateStudyAccepted
            syncmodel.DaysEvaluationOffersOpen = Me.DaysEvaluationOffersOpen
            syncmodel.DaysWaitingListInvitesOpen = Me.DaysWaitingListInvitesOpen
            syncmodel.InviteOpenPeriodText = Me.InviteOpenPeriodText
            syncmodel.Manager = Me.Manager
            syncmodel.AssistantManager = Me.AssistantManager
            syncmodel.BookingType = Me.BookingType
            syncmodel.RequestMedicalNotes = Me.RequestMedicalNotes
            syncmodel.RequestSpecialAccess = Me.RequestSpecialAccess
            syncmodel.RequestPupilConsents = Me.RequestPupilConsents
            syncmodel.RequestShareInfo = Me.RequestShareInfo
            syncmodel.RequestEthnicity = Me.RequestEthnicity
            syncmodel.RequestFSM = Me.RequestFSM
            syncmodel.RequestLAC = Me.RequestLAC
            syncmodel.RequestSEN = Me.RequestSEN
            syncmodel.RequestPupilSchool = Me.RequestPupilSchool
            syncmodel.RequestHasBeenInCare = Me.RequestHasBeenInCare
            syncmodel.RequestIsCarer = Me.RequestIsCarer
            syncmodel.RequestInterest = Me.RequestInterest
            syncmodel.RequestNationality = Me.RequestNationality
            syncmodel.DelegateType1 = Me.DelegateType1
            syncmodel.DelegateType2 = Me.DelegateType2
            syncmodel.DelegateType3 = Me.DelegateType3
            syncmodel.DelegateType4 = Me.DelegateType4
            syncmodel.Archive = Me.Archive
            ' The call is awaited, so the returned task finishes only after the proxy call does,
            ' and any exception it raises reaches the caller.
            Await ServiceTypeProxy.UpdateServiceTypeToSyncAsync(True, syncmodel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            ' A delete carries only the ServiceType value, not the other fields copied above.
            Await ServiceTypeProxy.DeleteServiceTypeToSyncAsync(True, Me.ServiceType, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Threading.Tasks.Task(Of Boolean)

        ' The flag is set before the first await. A second call made while the first is still
        ' loading therefore skips loading and returns True. A load that fails leaves empty lists
        ' that later calls do not refill.
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True
            ' Department LK
            Dim DepartmentProxy As New DepartmentProxy
            ' Because of ConfigureAwait(False), the code after this await may resume on a
            ' thread-pool thread, so the assignments and notifications below are not tied to the
            ' calling thread.
            Dim DepartmentLK = Await DepartmentProxy.DepartmentLookupAsync("", False).ConfigureAwait(False)
            Dim DepartmentLKsd As List(Of LKDepartmentViewModel) = New List(Of LKDepartmentViewModel)
            ' On failure the property gets an empty list rather than Nothing. For example, Success
            ' = False leaves DepartmentLK with a count of 0, and bindings see no choices instead
            ' of a null.
            If DepartmentLK.Success Then
                ' Each returned model is wrapped one-for-one and in the order the proxy returned
                ' it.
                For Each DepartmentLKitem In DepartmentLK.ModelList
                    Dim DepartmentLKItemViewModel = New LKDepartmentViewModel
                    DepartmentLKItemViewModel.LKDepartmentModel = DepartmentLKitem
                    DepartmentLKsd.Add(DepartmentLKItemViewModel)
                Next
                Me.DepartmentLK = DepartmentLKsd
            Else
                Me.DepartmentLK = New List(Of LKDepartmentViewModel)
            End If

            ' These names refer to properties that read DepartmentLK, so they are raised only
            ' after the list is replaced.
            Me.RaisePropertyChanged("AvailableDepartmentLK")
            Me.RaisePropertyChanged("Department_DisplayName")
            Me.RaisePropertyChanged("Department_DisplayName")

            ' EmailTemplate LK
            Dim EmailTemplateProxy As New EmailTemplateProxy
            ' The email template lookup is fetched only after the department lookup finishes, so
            ' the three fetches run one after another, not in parallel.
            Dim EmailTemplateLK = Await EmailTemplateProxy.EmailTemplateLookupAsync("", False).ConfigureAwait(False)
            Dim EmailTemplateLKsd As List(Of LKEmailTemplateViewModel) = New List(Of LKEmailTemplateViewModel)
            If EmailTemplateLK.Success Then
                For Each EmailTemplateLKitem In EmailTemplateLK.ModelList
                    Dim EmailTemplateLKItemViewModel = New LKEmailTemplateViewModel
                    EmailTemplateLKItemViewModel.LKEmailTemplateModel = EmailTemplateLKitem
                    EmailTemplateLKsd.Add(EmailTemplateLKItemViewModel)
                Next
                Me.EmailTemplateLK = EmailTemplateLKsd
            Else
                Me.EmailTemplateLK = New List(Of LKEmailTemplateViewModel)
            End If

            ' Each of the ten email-template fields has its own display-name property drawn from
            ' this one list, so each is notified separately.
            Me.RaisePropertyChanged("AvailableEmailTemplateLK")
            Me.RaisePropertyChanged("EmailTemplate_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateApplicationSuccess_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateWelcomeMessage_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateWithdrawalProcessed_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateApplicationAccepted_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateApplicationForApprovalSucesss_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateApplicationRejected_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateWaitingList_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateWaitingListInvitation_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateStudyOffer_DisplayName")
            Me.RaisePropertyChanged("EmailTemplateStudyAccepted_DisplayName")

            ' User LK
            Dim UserProxy As New UserProxy
            ' User lookup follows the same fetch, wrap and empty-on-failure pattern as the two
            ' lookups above.
            Dim UserLK = Await UserProxy.UserLookupAsync("", False).ConfigureAwait(False)
            Dim UserLKsd As List(Of LKUserViewModel) = New List(Of LKUserViewModel)
            If UserLK.Success Then
                For Each UserLKitem In UserLK.ModelList
                    Dim UserLKItemViewModel = New LKUserViewModel
                    UserLKItemViewModel.LKUserModel = UserLKitem
                    UserLKsd.Add(UserLKItemViewModel)
                Next
                Me.UserLK = UserLKsd
            Else
                Me.UserLK = New List(Of LKUserViewModel)
            End If

            Me.RaisePropertyChanged("AvailableUserLK")
            Me.RaisePropertyChanged("User_DisplayName")
            ' Manager and AssistantManager both resolve their display names against UserLK, so
            ' both refresh when it changes.
            Me.RaisePropertyChanged("Manager_DisplayName")
            Me.RaisePropertyChanged("AssistantManager_DisplayName")

        End If
        ' True is returned whether the lookups succeeded, failed or were skipped because they had
        ' already been loaded.
        Return True
    End Function
End Class
