' Saves a configuration record and then mirrors the change into a sync store and, when one is
' open, into the console's configuration lookup list. Save checks OKToSave and then shows a
' screen-update state. It runs BeforeUpdateUserCode, sends ItemModel through a ConfigurationProxy
' and runs AfterUpdateUserCode. It then hands the same proxy to UpdateLKData before refreshing the
' lookup list and calling ItemModel.AcceptAllChanges. Both UpdateLKData overloads branch on the
' model's WasAddedOrModified and WasDeleted state, so they must run before the changes are
' accepted; only the two-argument overload also edits the lookup collection.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Partial Public Class ConfigurationViewModel
    Inherits RecordCardBaseViewModel(Of ConfigurationModel)

#Region "Save"
    <DebuggerStepThrough()>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' The reply starts as Nothing and is overwritten by each stage, so the value returned is
        ' whatever the last stage that ran produced.
        Dim l_Rc As ServerReplyContext = Nothing
        l_Rc = OKToSave()
        ' A failed validation returns before StartScreenUpdate, so no matching EndScreenUpdate is
        ' needed on this path.
        If Not l_Rc.Success Then
            Return l_Rc
        End If
        ' Every later path that does not throw reaches EndScreenUpdate, because nothing between
        ' here and there returns early.
        StartScreenUpdate("Updating " & ItemTypeDsc, 0)
        ' If the pre-update hook fails, its reply is returned and nothing is sent to the server.
        l_Rc = Await BeforeUpdateUserCode()
        If l_Rc.Success Then

            ' One proxy instance serves both the record update and the later sync and lookup calls
            ' in UpdateLKData.
            Dim l_Proxy As New ConfigurationProxy


            'Save main record
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' One stage is counted before the server call and progress advances after it,
                ' whatever the call's outcome.
                UpdateStages = UpdateStages + 1
                ' A failed update leaves this reply in l_Rc, skips every later step and is what
                ' Save returns.
                l_Rc = Await l_Proxy.UpdateConfigurationAsync(ItemModel, False)
                UpdateProgress = UpdateProgress + 1
                If l_Rc.Success Then
                    Dim l_LKList As LKConfigurationViewModelCollection = Nothing
                    ' The lookup list is used only when the console is showing configuration
                    ' lookups. Otherwise l_LKList stays Nothing, and UpdateLKData still syncs but
                    ' leaves every lookup list alone.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKConfigurationViewModelCollection Then
                        l_LKList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If
                    ' If this hook fails, the server update has already happened but Modified
                    ' stays True and AcceptAllChanges is not called.
                    l_Rc = Await AfterUpdateUserCode()
                    If l_Rc.Success Then
                        Modified = False

                        ' UpdateLKData returns no reply, so sync or lookup problems do not change
                        ' l_Rc or what Save returns.
                        Await UpdateLKData(l_Proxy, l_LKList)

                        'Refresh lookup collection
                        If l_LKList IsNot Nothing Then
                            ' Refreshed only after UpdateLKData has added, replaced or removed
                            ' entries in the list's VMLK items.
                            l_LKList.RefreshLookupList()
                        End If
                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' Called last, after UpdateLKData has read the model's added, modified or
                        ' deleted state for this save.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        EndScreenUpdate()
        ' For example, if ItemModel has no pending change, the update block is skipped and this is
        ' the successful reply from BeforeUpdateUserCode.
        Return l_Rc
    End Function
#End Region

#Region "UpdateLKData"
    ''' <summary>
    ''' Pushes a flat sync copy of the configuration and, when a lookup collection is given, patches
    ''' its VMLK list. A new record is appended, an existing one gets a fresh lookup model, and a
    ''' deleted one is removed. A model that is neither added, modified nor deleted causes no calls
    ''' at all.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function UpdateLKData(ConfigurationProxy As ConfigurationProxy, LKConfigurationViewModelCollection As LKConfigurationViewModelCollection) As Task

        If ItemModel.WasAddedOrModified() Then
            ' Values are copied from this view model's own properties one by one, so a field added
            ' to syncConfigurationModel must be assigned here and again in the single-argument
            ' overload.
            Dim l_syncConfigurationModel As New syncConfigurationModel
            l_syncConfigurationModel.Configuration = Configuration
            l_syncConfigurationModel.BusinessName = BusinessName
            l_syncConfigurationModel.AddressLine1 = AddressLine1
            l_syncConfigurationModel.AddressLine2 = AddressLine2
            l_syncConfigurationModel.Town = Town
            l_syncConfigurationModel.County = County
            l_syncConfigurationModel.RegionOrState = RegionOrState
            l_syncConfigurationModel.CountryCode = CountryCode
            l_syncConfigurationModel.PostCode = PostCode
            l_syncConfigurationModel.TelNo = TelNo
            l_syncConfigurationModel.EmailAddress = EmailAddress
            l_syncConfigurationModel.CultureCode = CultureCode
            l_syncConfigurationModel.Language = Language
            l_syncConfigurationModel.DatabaseMajor = DatabaseMajor
            l_syncConfigurationModel.DatabaseMinor = DatabaseMinor
            l_syncConfigurationModel.CompanyNo = CompanyNo
            l_syncConfigurationModel.VATNumber = VATNumber
            l_syncConfigurationModel.LogoutPeriod = LogoutPeriod
            l_syncConfigurationModel.StartAcademicYearMonth = StartAcademicYearMonth
            l_syncConfigurationModel.StartSchoolYearMonth = StartSchoolYearMonth
            l_syncConfigurationModel.UseArea = UseArea
            l_syncConfigurationModel.UseDepartment = UseDepartment
            l_syncConfigurationModel.UseGroups = UseGroups
            l_syncConfigurationModel.UseFaculty = UseFaculty
            l_syncConfigurationModel.UseEthnicGroups = UseEthnicGroups
            l_syncConfigurationModel.UsePupilSchools = UsePupilSchools
            l_syncConfigurationModel.UseBursary = UseBursary
            l_syncConfigurationModel.UseFSM = UseFSM
            l_syncConfigurationModel.UseLAC = UseLAC
            l_syncConfigurationModel.UseSEN = UseSEN
            l_syncConfigurationModel.UseHasBeenInCare = UseHasBeenInCare
            l_syncConfigurationModel.UseIsCarer = UseIsCarer
            l_syncConfigurationModel.UseNationality = UseNationality
            l_syncConfigurationModel.FromEmail = FromEmail
            l_syncConfigurationModel.ReplyEmail = ReplyEmail
            l_syncConfigurationModel.EnquiryTelNo = EnquiryTelNo
            l_syncConfigurationModel.PupilDsc = PupilDsc
            l_syncConfigurationModel.EmailTemplateCardExpired = EmailTemplateCardExpired
            l_syncConfigurationModel.EmailTemplateFailedPayment = EmailTemplateFailedPayment
            l_syncConfigurationModel.EmailTemplateInvoicePaymentProcessed = EmailTemplateInvoicePaymentProcessed
            l_syncConfigurationModel.EmailTemplateNewAccount = EmailTemplateNewAccount
            l_syncConfigurationModel.EmailTemplatePaymentAndScheduleSuccess = EmailTemplatePaymentAndScheduleSuccess
            l_syncConfigurationModel.EmailTemplatePaymentSuccess = EmailTemplatePaymentSuccess
            l_syncConfigurationModel.EmailTemplateScheduledPayment = EmailTemplateScheduledPayment
            l_syncConfigurationModel.EmailTemplateScheduledPaymentProcessed = EmailTemplateScheduledPaymentProcessed
            l_syncConfigurationModel.EmailTemplateScheduledPaymentAmended = EmailTemplateScheduledPaymentAmended
            l_syncConfigurationModel.EmailTemplateRefundSuccess = EmailTemplateRefundSuccess
            l_syncConfigurationModel.EmailTemplateNewOrganisationDebtor = EmailTemplateNewOrganisationDebtor
            l_syncConfigurationModel.EmailTemplateFailedPaymentScheduleCancelled = EmailTemplateFailedPaymentScheduleCancelled
            l_syncConfigurationModel.AdultAge = AdultAge
            l_syncConfigurationModel.ChildResponsibilityAge = ChildResponsibilityAge
            l_syncConfigurationModel.WriteOffLimit = WriteOffLimit
            l_syncConfigurationModel.CreditsRequireAuthorisation = CreditsRequireAuthorisation
            l_syncConfigurationModel.AutoGenerateRefunds = AutoGenerateRefunds
            l_syncConfigurationModel.LogoExists = LogoExists
            l_syncConfigurationModel.UseGenre = UseGenre
            l_syncConfigurationModel.UseActivityGroup = UseActivityGroup
            l_syncConfigurationModel.UseActivity = UseActivity
            l_syncConfigurationModel.UsePupilExams = UsePupilExams
            l_syncConfigurationModel.UseSubjects = UseSubjects
            l_syncConfigurationModel.UseTeacherContracts = UseTeacherContracts

            l_syncConfigurationModel.UseLocalAuthority = UseLocalAuthority

            l_syncConfigurationModel.AutoInviteZendevio = AutoInviteZendevio

            ' The reply of the sync update is not examined, so the lookup step below runs whether
            ' or not it succeeded.
            Await ConfigurationProxy.UpdateConfigurationToSyncAsync(True,
                                                                    l_syncConfigurationModel,
                                                                    False)
            If LKConfigurationViewModelCollection IsNot Nothing Then
                ' The lookup form of the saved record is fetched from the server by its
                ' Configuration key. A failed reply or a Nothing model leaves the collection
                ' untouched.
                Dim l_LKConfigurationServerReplyContext As ServerLKModelReplyContext(Of LKConfigurationModel) = Await ConfigurationProxy.ConfigurationLookupItemAsync(Configuration, False)
                If l_LKConfigurationServerReplyContext.Success Then
                    If l_LKConfigurationServerReplyContext.Model IsNot Nothing Then
                        Dim l_LKLookupModel As LKConfigurationModel = l_LKConfigurationServerReplyContext.Model
                        ' For a new record the fetched lookup is wrapped in a new view model and
                        ' appended, but only if the collection's VMLK list exists.
                        If ItemModel.WasAdded Then
                            If LKConfigurationViewModelCollection.VMLK IsNot Nothing Then
                                LKConfigurationViewModelCollection.VMLK.Add(New LKConfigurationViewModel() With {.LKConfigurationModel = l_LKLookupModel})
                            End If
                        Else

                            ' For a modified record the entry whose ID equals Configuration is
                            ' found. With no match nothing changes, and with duplicates only the
                            ' first is updated.
                            Dim l_LKConfigurationViewModel As LKConfigurationViewModel = LKConfigurationViewModelCollection.VMLK.Where(Function(x) x.ID = Configuration).FirstOrDefault()
                            If l_LKConfigurationViewModel IsNot Nothing Then
                                l_LKConfigurationViewModel.LKConfigurationModel = l_LKLookupModel
                            End If

                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            ' For a deleted record the lookup entry is removed from the list first, and the sync
            ' store is told afterwards.
            Dim l_ConfigurationViewModel As LKConfigurationViewModel = Nothing
            Dim l_LKConfigurationModel As LKConfigurationModel = Nothing
            If LKConfigurationViewModelCollection IsNot Nothing Then
                l_ConfigurationViewModel = LKConfigurationViewModelCollection.VMLK.Where(Function(x) x.ID = Configuration).FirstOrDefault()
                l_LKConfigurationModel = l_ConfigurationViewModel.LKConfigurationModel
                LKConfigurationViewModelCollection.VMLK.Remove(l_ConfigurationViewModel)
            End If
            ' The sync delete is sent by key even when no lookup collection was passed, and its
            ' reply is ignored.
            Await ConfigurationProxy.DeleteConfigurationToSyncAsync(True,
                                                                    Configuration,
                                                                    False)
        End If

    End Function

    ''' <summary>
    ''' Performs the same sync update or delete as the two-argument overload but never reads or
    ''' changes any lookup collection.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function UpdateLKData(ConfigurationProxy As ConfigurationProxy) As Task

        If ItemModel.WasAddedOrModified() Then
            ' Built field for field exactly as in the other overload; the two lists have to be
            ' kept in step by hand.
            Dim l_syncConfigurationModel As New syncConfigurationModel
            l_syncConfigurationModel.Configuration = Configuration
            l_syncConfigurationModel.BusinessName = BusinessName
            l_syncConfigurationModel.AddressLine1 = AddressLine1
            l_syncConfigurationModel.AddressLine2 = AddressLine2
            l_syncConfigurationModel.Town = Town
            l_syncConfigurationModel.County = County
            l_syncConfigurationModel.RegionOrState = RegionOrState
            l_syncConfigurationModel.CountryCode = CountryCode
            l_syncConfigurationModel.PostCode = PostCode
            l_syncConfigurationModel.TelNo = TelNo
            l_syncConfigurationModel.EmailAddress = EmailAddress
            l_syncConfigurationModel.CultureCode = CultureCode
            l_syncConfigurationModel.Language = Language
            l_syncConfigurationModel.DatabaseMajor = DatabaseMajor
            l_syncConfigurationModel.DatabaseMinor = DatabaseMinor
            l_syncConfigurationModel.CompanyNo = CompanyNo
            l_syncConfigurationModel.VATNumber = VATNumber
            l_syncConfigurationModel.LogoutPeriod = LogoutPeriod
            l_syncConfigurationModel.StartAcademicYearMonth = StartAcademicYearMonth
            l_syncConfigurationModel.StartSchoolYearMonth = StartSchoolYearMonth
            l_syncConfigurationModel.UseArea = UseArea
            l_syncConfigurationModel.UseDepartment = UseDepartment
            l_syncConfigurationModel.UseGroups = UseGroups
            l_syncConfigurationModel.UseFaculty = UseFaculty
            l_syncConfigurationModel.UseEthnicGroups = UseEthnicGroups
            l_syncConfigurationModel.UsePupilSchools = UsePupilSchools
            l_syncConfigurationModel.UseBursary = UseBursary
            l_syncConfigurationModel.UseFSM = UseFSM
            l_syncConfigurationModel.UseLAC = UseLAC
            l_syncConfigurationModel.UseSEN = UseSEN
            l_syncConfigurationModel.UseHasBeenInCare = UseHasBeenInCare
            l_syncConfigurationModel.UseIsCarer = UseIsCarer
            l_syncConfigurationModel.UseNationality = UseNationality
            l_syncConfigurationModel.FromEmail = FromEmail
            l_syncConfigurationModel.ReplyEmail = ReplyEmail
            l_syncConfigurationModel.EnquiryTelNo = EnquiryTelNo
            l_syncConfigurationModel.PupilDsc = PupilDsc
            l_syncConfigurationModel.EmailTemplateCardExpired = EmailTemplateCardExpired
            l_syncConfigurationModel.EmailTemplateFailedPayment = EmailTemplateFailedPayment
            l_syncConfigurationModel.EmailTemplateInvoicePaymentProcessed = EmailTemplateInvoicePaymentProcessed
            l_syncConfigurationModel.EmailTemplateNewAccount = EmailTemplateNewAccount
            l_syncConfigurationModel.EmailTemplatePaymentAndScheduleSuccess = EmailTemplatePaymentAndScheduleSuccess
            l_syncConfigurationModel.EmailTemplatePaymentSuccess = EmailTemplatePaymentSuccess
            l_syncConfigurationModel.EmailTemplateScheduledPayment = EmailTemplateScheduledPayment
            l_syncConfigurationModel.EmailTemplateScheduledPaymentProcessed = EmailTemplateScheduledPaymentProcessed
            l_syncConfigurationModel.EmailTemplateScheduledPaymentAmended = EmailTemplateScheduledPaymentAmended
            l_syncConfigurationModel.EmailTemplateRefundSuccess = EmailTemplateRefundSuccess
            l_syncConfigurationModel.EmailTemplateNewOrganisationDebtor = EmailTemplateNewOrganisationDebtor
            l_syncConfigurationModel.EmailTemplateFailedPaymentScheduleCancelled = EmailTemplateFailedPaymentScheduleCancelled
            l_syncConfigurationModel.AdultAge = AdultAge
            l_syncConfigurationModel.ChildResponsibilityAge = ChildResponsibilityAge
            l_syncConfigurationModel.WriteOffLimit = WriteOffLimit
            l_syncConfigurationModel.CreditsRequireAuthorisation = CreditsRequireAuthorisation
            l_syncConfigurationModel.AutoGenerateRefunds = AutoGenerateRefunds
            l_syncConfigurationModel.LogoExists = LogoExists
            l_syncConfigurationModel.UseGenre = UseGenre
            l_syncConfigurationModel.UseActivityGroup = UseActivityGroup
            l_syncConfigurationModel.UseActivity = UseActivity
            l_syncConfigurationModel.UsePupilExams = UsePupilExams
            l_syncConfigurationModel.UseSubjects = UseSubjects
            l_syncConfigurationModel.UseTeacherContracts = UseTeacherContracts

            l_syncConfigurationModel.UseLocalAuthority = UseLocalAuthority

            l_syncConfigurationModel.AutoInviteZendevio = AutoInviteZendevio

            ' The reply is ignored here as well, so a failed sync gives the caller no signal.
            Await ConfigurationProxy.UpdateConfigurationToSyncAsync(True,
                                                                    l_syncConfigurationModel,
                                                                    False)
        ElseIf ItemModel.WasDeleted() Then
            ' Deletion is sent only by the Configuration key; no lookup entry is looked up or
            ' removed here.
            Await ConfigurationProxy.DeleteConfigurationToSyncAsync(True,
                                                                    Configuration,
                                                                    False)
        End If

    End Function
#End Region
End Class
