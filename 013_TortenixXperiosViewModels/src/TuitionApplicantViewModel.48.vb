' Partial view model for a tuition applicant that exposes display labels, visibility flags,
' combined tuition-and-hire totals and linked records to bound views. Most values are read from
' the linked lookup view model, the parent collection, a hire collection or the current
' configuration, so many of them are Nothing, False or empty until those sources are loaded.
' Setters and lookup callbacks raise change notifications for the properties that depend on them,
' so bindings re-read them. The linked school and the transferred-to applicant are resolved lazily
' on first read and cached in private fields. Lookup lists are filtered by name and by tuition
' service type before they are offered.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class TuitionApplicantViewModel

#Region "Visibility properties"
    Public ReadOnly Property PupilRecordState As String
        Get
            ' The second argument is the fallback text used when the language key yields no
            ' translation.
            Return XperiosLanguage.GetLanguageString("PupilRecordState", "(This Pupil does not have a Record)")
        End Get
    End Property
#End Region

#Region "CalculateAnyAssociatedHire"

    Private m_CalculateAnyAssociatedHire As Boolean
    Public Property CalculateAnyAssociatedHire As Boolean
        Get
            Return m_CalculateAnyAssociatedHire
        End Get
        Set(value As Boolean)
            ' Notification is raised only when ChangePropertyValue reports that the stored value
            ' changed, so setting the same value again stays silent.
            If ChangePropertyValue(m_CalculateAnyAssociatedHire, value) Then
                RaisePropertyChanged("CalculateAnyAssociatedHire")
            End If
        End Set
    End Property

#End Region

#Region "ShowTermlyInstallments"

    Public ReadOnly Property ShowTermlyInstallments As Boolean
        Get
            ' The applicant is shown termly installments for option "T" or "B", so "B" makes both
            ' this flag and ShowMonthlyInstallments true.
            Return XperiosViewModel.CurrentConfiguration.InstallmentOption = "T" OrElse XperiosViewModel.CurrentConfiguration.InstallmentOption = "B"
        End Get
    End Property

#End Region

#Region "ShowMonthlyInstallments"

    Public ReadOnly Property ShowMonthlyInstallments As Boolean
        Get
            ' The applicant is shown monthly installments for option "M" or "B"; for "T" this is
            ' false while ShowTermlyInstallments is true.
            Return XperiosViewModel.CurrentConfiguration.InstallmentOption = "M" OrElse XperiosViewModel.CurrentConfiguration.InstallmentOption = "B"
        End Get
    End Property

#End Region

#Region "Remission Evidence"
    ''' <summary>
    ''' Declared WithEvents so that event handlers in the class can bind to whichever collection
    ''' instance is assigned; assigning here raises no property change.
    ''' </summary>
    Private WithEvents _RemissionEvidenceViewModelCollection As RemissionEvidenceViewModelCollection
    Public Property RemissionEvidenceViewModelCollection As RemissionEvidenceViewModelCollection
        Get
            Return _RemissionEvidenceViewModelCollection
        End Get
        Set(value As RemissionEvidenceViewModelCollection)
            _RemissionEvidenceViewModelCollection = value
        End Set
    End Property
    Public ReadOnly Property EvidenceExists As Boolean
        Get
            ' Counts the filtered list, not the full list, so evidence hidden by the current
            ' filter does not count; a null collection gives False.
            Return RemissionEvidenceViewModelCollection IsNot Nothing AndAlso RemissionEvidenceViewModelCollection.VmFilteredList.Count > 0
        End Get
    End Property
#End Region

#Region "Hire"
    Private m_HireViewModelCollection As HireViewModelCollection
    Public Property HireViewModelCollection As HireViewModelCollection
        Get
            Return m_HireViewModelCollection
        End Get
        Set(value As HireViewModelCollection)
            If ChangePropertyValue(m_HireViewModelCollection, value) Then
                RaisePropertyChanged("HireViewModelCollection")
            End If
        End Set
    End Property
    Public ReadOnly Property HireViewModel As HireViewModel
        Get
            ' Resolves the hire linked to this applicant by matching each hire's ActivityID
            ' against HireID; the result is Nothing when there is no collection, the list is
            ' empty, HireID is empty or nothing matches.
            If HireViewModelCollection IsNot Nothing AndAlso (HireViewModelCollection.VmList.Count > 0) Then
                If HireID.HasValue Then
                    ' ActivityID is converted to Guid? so that it can be compared with the
                    ' nullable HireID.
                    Dim hm = HireViewModelCollection.VmList.Where(Function(x) CType(x.ActivityID, Guid?) = Me.HireID)
                    Return CType(hm.FirstOrDefault, HireViewModel)
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ShowHire As Boolean
        Get
            ' ShowHire, Combined_Visible and CombinedVAT_Visible all depend on HireID only, not on
            ' whether a matching hire was found in the collection.
            Return HireID.HasValue
        End Get
    End Property
#End Region

#Region "Transfer"

    Public ReadOnly Property TransferedTo As Guid?
        Get
            ' At runtime the value is read from the lookup view model by field name, and the
            ' null-conditional gives Nothing when no lookup is loaded; in design mode a fixed
            ' literal is returned instead.
            If Not Bootstrapper.IsDesignMode Then

                Return LKTuitionApplicantViewModel?.GetValue(Of Guid?)("TransferedTo")

            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            End If
        End Get
    End Property

    Private WithEvents m_TransferedToTuitionApplicantViewModel As TuitionApplicantViewModel
    Private LookedForTransferedTo As Boolean
    Public ReadOnly Property TransferedToTuitionApplicantViewModel As TuitionApplicantViewModel
        Get
            ' The flag makes the search happen once per instance, even when it finds nothing, so
            ' later reads return the cached result without searching the parent list again.
            If (Not LookedForTransferedTo) Then
                LookedForTransferedTo = True
                m_TransferedToTuitionApplicantViewModel = ParentCollection.VmList.Where(Function(x) x.ActivityID = Me.TransferedTo).FirstOrDefault
                If (m_TransferedToTuitionApplicantViewModel Is Nothing) Then
                    ' When no match is in the parent list, a background task is started only if
                    ' the parent collection is filtered neither by debtor nor by pupil.
                    If ParentCollection.FilterBy <> PupilActivityViewModelCollection.FilterByEnum.FilterByDebtor AndAlso ParentCollection.FilterBy <> PupilActivityViewModelCollection.FilterByEnum.FilterByPupil Then
                        'Load it async
                        System.Threading.Tasks.Task.Run(Async Function() As Task
                                                        End Function)
                    End If
                Else
                    ' Raising a change for this same property makes bindings re-read it after the
                    ' first lookup finds a match.
                    RaisePropertyChanged("TransferedToTuitionApplicantViewModel")
                End If
            End If
            Return m_TransferedToTuitionApplicantViewModel
        End Get
    End Property
    Public ReadOnly Property TransferToLabel As String
        Get
            Return "Transfered To"
        End Get
    End Property
    Public ReadOnly Property TransferFromLabel As String
        Get
            Return "Transfered From"
        End Get
    End Property
#End Region

#Region "LKSchool - Funding"
    Dim m_LKSchoolModel As LKSchoolModel = Nothing
    Public ReadOnly Property LKSchoolModel As LKSchoolModel
        Get
            ' Each read while no school model is cached and the venue contact has a category other
            ' than None starts LoadLKSchoolModelAsync on a background task and returns the current
            ' field at once, so the first reads give Nothing.
            If (m_LKSchoolModel Is Nothing AndAlso
                VenueContactID_ContactLK IsNot Nothing AndAlso
                VenueContactID_ContactLK.ContactCategory <> ContactModel.ContactCategoryEnum.None) Then

                System.Threading.Tasks.Task.Run(Async Function() As Task
                                                    Await LoadLKSchoolModelAsync()
                                                End Function)
            End If
            Return m_LKSchoolModel
        End Get
    End Property
    Public ReadOnly Property FundingDsc As String
        Get
            ' The null-conditional gives Nothing while the school model is still loading or cannot
            ' be loaded.
            Return LKSchoolModel?.FundingDsc
        End Get
    End Property
    Public ReadOnly Property Funding_Visible As Boolean
        Get
            ' Funding is shown only once the school model is present and its Funding has a value.
            If (LKSchoolModel IsNot Nothing) Then
                Return LKSchoolModel.Funding.HasValue
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property Funding_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Funding", "Funding")
        End Get
    End Property

#End Region

#Region "PupilCurrentSchool"
    Public Overrides ReadOnly Property PupilCurrentSchool As Guid?
        Get
            ' For school-direct tuition the venue contact is returned as the pupil's current
            ' school; every other service type uses the base value.
            If (Not IsSchoolDirectTuitionServiceType) Then
                Return MyBase.PupilCurrentSchool
            Else
                Return VenueContactID
            End If
        End Get
    End Property
#End Region

    Public ReadOnly Property Area As Guid?
        Get
            ' The Area is Nothing when the lookup view model is not loaded.
            Return LKTuitionApplicantViewModel?.Area
        End Get
    End Property

    Private m_TuitionIsExpanded As Boolean
    Public Property TuitionIsExpanded As Boolean
        Get
            Return m_TuitionIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_TuitionIsExpanded, value) Then
                RaisePropertyChanged("TuitionIsExpanded")
            End If
        End Set
    End Property

#Region "EditActivity"
    Private m_EditActivity As Boolean
    'NB- Override the Base EditeActivity Property and Notify
    Public Overrides Property EditActivity As Boolean
        Get
            Return m_EditActivity
        End Get
        Set(value As Boolean)
            ' Changing edit mode re-raises each listed visibility property so that bindings
            ' re-read them, then asks the toolbar coordinator to refresh.
            If ChangePropertyValue(m_EditActivity, value) Then

                RaisePropertyChanged("EditActivity")
                RaisePropertyChanged("Status_Visible")
                RaisePropertyChanged("Subject_Visible")
                RaisePropertyChanged("StartDate_Visible")
                RaisePropertyChanged("FinishDate_Visible")
                RaisePropertyChanged("LeaveReason_Visible")
                RaisePropertyChanged("ChargePeriod_Visible")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Bursary1_Visible")
                RaisePropertyChanged("Bursary2_Visible")
                RaisePropertyChanged("Notes_Visible")

                ParentCollection.ToolbarCoordinator.RefreshToolbarOnce()

            End If
        End Set
    End Property
#End Region

#Region "SchoolYear"

    Public ReadOnly Property SchoolYearDsc As String
        Get
            ' Without a lookup view model there is no date of birth or offset, so an empty string
            ' is returned.
            If LKTuitionApplicantViewModel IsNot Nothing Then
                ' The school year text is derived from the configured education system, academic
                ' and school year start months, start age, the pupil's date of birth and the
                ' pupil's school year offset.
                Return PupilModel.SchoolYearDsc(
                    CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum),
                    CType(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, Byte),
                    XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth,
                    XperiosViewModel.CurrentConfiguration.StartSchoolAge,
                    LKTuitionApplicantViewModel.DOB,
                    LKTuitionApplicantViewModel.SchoolYearOffset)
            End If
            Return ""
        End Get
    End Property

#End Region
    Public Overrides ReadOnly Property DropItemDescription As String
        Get
            ' The & operator treats a Nothing name as empty, so a missing part leaves only the
            ' other name around the single space.
            Return FirstName & " " & LastName
        End Get
    End Property
    Public ReadOnly Property RequestDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RequestDetail_Label", "Request Detail")
        End Get
    End Property
    Public ReadOnly Property Teacher_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Teacher", "Teacher")
        End Get
    End Property
    Public ReadOnly Property Start_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Start_Label", "Start")
        End Get
    End Property
    Public ReadOnly Property DOB_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DOB", "DOB")
        End Get
    End Property
    Public ReadOnly Property Pupil_Header As String
        Get
            ' Uses the same language key as PupilDetailsHeader_Label, so both always show the same
            ' text.
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property
    Public ReadOnly Property Membership_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Membership_Header", "Membership")
        End Get
    End Property
    Public ReadOnly Property Billing_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Finance_Label", "Finance")
        End Get
    End Property
    Public ReadOnly Property SchoolYear_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property
    Public ReadOnly Property PupilDetailsHeader_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property
    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            ' The plan description is used only when the applicant is in an activity and has an
            ' ActivityPlan; otherwise the activity's own description is returned.
            If (Not IsInActivity OrElse Not ActivityPlan.HasValue) Then
                Return Activity_ActivityDsc
            Else
                'If we are in an Session (Activity) and have been Assigned an ActivityPlan, return that Activity description eg Bronze Award/10M Sprint
                Return LKTuitionApplicantViewModel.ActivityPlanDsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property VenueName As String
        Get
            Return VenueContactID_DisplayName
        End Get
    End Property

#Region "Combined Columns"
    Public ReadOnly Property CombinedGoodsValue As Double
        Get
            ' Without a linked hire this is just the tuition goods value; with one, both goods
            ' values are added, converted to Decimal and then to Double, so goods of 100 plus hire
            ' goods of 20 give 120.
            Return Convert.ToDouble(If(HireViewModel Is Nothing, GoodsValue, CDec(Me.GoodsValue + HireViewModel.GoodsValue)))
        End Get
    End Property

    Public ReadOnly Property CombinedGoodsValue_Formatted As String
        Get
            ' The "c" format uses the current culture's currency symbol and decimals.
            Return String.Format("{0:c}", CombinedGoodsValue)
        End Get
    End Property

    Public ReadOnly Property CombinedVATValue As Double
        Get
            ' Same rule as CombinedGoodsValue, applied to VAT: tuition VAT of 20 plus hire VAT of
            ' 4 gives 24.
            Return Convert.ToDouble(If(HireViewModel Is Nothing, VATValue, CDec(Me.VATValue + HireViewModel.VATValue)))
        End Get
    End Property

    Public ReadOnly Property CombinedVATValue_Formatted As String
        Get
            Return String.Format("{0:c}", CombinedVATValue)
        End Get
    End Property

    Public ReadOnly Property CombinedNettValue As Double
        Get
            ' Nett is goods plus VAT, so the 120 and 24 above give 144.
            Return CombinedGoodsValue + CombinedVATValue
        End Get
    End Property
    Public ReadOnly Property CombinedNettValue_Formatted As String
        Get
            Return String.Format("{0:c}", CombinedNettValue)
        End Get
    End Property

    Public ReadOnly Property Combined_Visible As Boolean
        Get
            Return HireID.HasValue
        End Get
    End Property

    Public ReadOnly Property CombinedVAT_Visible As Boolean
        Get
            ' Combined VAT is shown only when a hire is linked and the configuration uses VAT.
            Return HireID.HasValue AndAlso XperiosViewModel.CurrentConfiguration.UseVAT
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property ProgressedTo As Guid?
        Get
            Return LKTuitionApplicantViewModel?.ProgressedTo
        End Get
    End Property
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Return Await MyBase.OKToSaveAsync()

    End Function

    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            Return ServiceType_ServiceTypeLK
        End Get
    End Property

    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            ' Without a service type lookup, Nothing converts to the enum's default, zero value.
            If ServiceType_ServiceTypeLK IsNot Nothing Then
                Return CType(ServiceType_ServiceTypeLK.ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
            End If
            Return Nothing
        End Get
    End Property

#Region "LookupPopulated"
    ''' <summary>
    ''' Called with the name of a lookup that has just been filled; it re-raises the display
    ''' properties that read from that lookup so bindings pick up the loaded values.
    ''' </summary>
    Protected Overrides Sub LookupPopulated(LookupName As String)
        Select Case LookupName
            Case "ActivityPlan_ActivityPlanLK"
                RaisePropertyChanged("VenueName_Visible")
                RaisePropertyChanged("ActivityPlanDsc")

            Case "VenueContactID_ContactLK"
                RaisePropertyChanged("VenueName")
                RaisePropertyChanged("VenueContactID_ContactName_Visible")
                RaisePropertyChanged("VenueContactID_DisplayName")
        End Select
    End Sub
#End Region

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Await MyBase.TabIndexChangedAsync(NewTabIndex)

    End Function

    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.EnsurePupilActivityItemLoadedAsync()

    End Function

    ''' <summary>
    ''' No checks are made here, so the update always proceeds with a successful reply.
    ''' </summary>
    Public Overrides Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        Dim srpRetVal = ServerReplyContext.Successful

        Return srpRetVal

    End Function


#Region "FilterByLookup"
    ''' <summary>
    ''' Chooses a filter by lookup name; unknown names go to the base filter.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

        ' Remission lists are filtered by whichever of centre, school or home direct tuition this
        ' applicant is, and subsidies are filtered only for school-direct tuition.
        Select Case LKName
            Case "ActivityRate"
                Return LKList.Where(Function(x) LookupFilterLKActivityRate(CType(x, ILKActivityRateViewModel))).ToList

            Case "Remission"
                If (IsCentreDirectTuitionServiceType) Then
                    Return LKList.Where(Function(x) LookupFilterLKCentreRemission(CType(x, ILKRemissionViewModel))).ToList
                ElseIf (IsSchoolDirectTuitionServiceType) Then
                    Return LKList.Where(Function(x) LookupFilterLKSchoolRemission(CType(x, ILKRemissionViewModel))).ToList
                ElseIf (IsHomeDirectTuitionServiceType) Then
                    Return LKList.Where(Function(x) LookupFilterLKHomeRemission(CType(x, ILKRemissionViewModel))).ToList
                End If

            Case "Subsidy"
                If (IsSchoolDirectTuitionServiceType) Then
                    Return LKList.Where(Function(x) LookupFilterLKSubsidy(CType(x, ILKSubsidyViewModel))).ToList
                End If

            Case Else
                Return MyBase.FilterLookup(LKName, LKList)

        End Select

    End Function

    ' Only non-archived tuition rates (direct "D" or indirect "S") are offered.
    Private Function LookupFilterLKActivityRate(x As ILKActivityRateViewModel) As Boolean
        Return Not x.Archive AndAlso (x.ActivityRateType = "D" OrElse x.ActivityRateType = "S")
    End Function

    ' Only non-archived remissions whose category group holds the tuition's category are offered.
    Private Function LookupFilterLKCentreRemission(x As ILKRemissionViewModel) As Boolean
        Return Not x.Archive AndAlso (x.ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition) <> 0
    End Function

    Private Function LookupFilterLKSchoolRemission(x As ILKRemissionViewModel) As Boolean
        ' The bitwise And tests only the SchoolTuition flag, so a remission whose group also
        ' carries other flags still passes as long as that flag is set.
        Return Not x.Archive AndAlso (x.ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition) <> 0
    End Function

    Private Function LookupFilterLKHomeRemission(x As ILKRemissionViewModel) As Boolean
        ' Same test against the HomeTuition flag; archived remissions are excluded before the flag
        ' is checked.
        Return Not x.Archive AndAlso (x.ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition) <> 0
    End Function

    Private Function LookupFilterLKSubsidy(x As ILKSubsidyViewModel) As Boolean
        ' Subsidies are limited only by the archive flag, with no category test.
        Return Not x.Archive
    End Function
#End Region

    Public Overrides ReadOnly Property DepositAmt_Visible As Boolean
        Get
            ' Deposit visibility is taken from the linked hire; without a resolved hire it is
            ' hidden.
            If (HireViewModel Is Nothing) Then
                Return False
            Else
                Return HireViewModel.DepositAmt_Visible
            End If
        End Get
    End Property

    ''' <summary>
    ''' When the sender's ContactConsentViewModelCollection changes, consent visibility is re-raised
    ''' so that bindings re-read it; other property names are ignored.
    ''' </summary>
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "ContactConsentViewModelCollection"
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))

        ' The base calculation is returned unchanged for the given term.
        Dim srpRetVal = Await MyBase.CalculateValuesAsync(AcademicYearTerm)

        Return srpRetVal

    End Function

End Class
