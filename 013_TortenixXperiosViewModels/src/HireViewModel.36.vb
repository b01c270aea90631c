' Supplies the hire-specific parts of HireViewModel: bindable page properties, values read through
' from lookup view models, lookup filtering and the refresh after a save. AssignedDate and
' TuitionApplicantViewModel start a background load and return at once whatever is already held. A
' caller therefore sees Nothing until the load completes and the property is read again. Resource
' assignments are not stored per hire; they are read from the parent collection's shared
' ResourceAssignmentViewModelCollection and filtered by HireID. After a save,
' AfterUpdateUserCodeAsync reloads the hire list, reapplies the activity rate, reloads remission
' evidence when a remission is set, and then hands over to the service-type behaviour object.
Imports System.ComponentModel
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports VelneNor.SDK

Partial Public Class HireViewModel

#Region "View Pages"
    ''' <summary>
    ''' The setter raises the change only when ChangePropertyValue reports that the stored value
    ''' actually changed; every setter in this file follows the same pattern.
    ''' </summary>
    Public Property SchoolContactViewModel As ContactViewModel
        Get
            Return Me.m_SchoolContactViewModel
        End Get
        Set(value As ContactViewModel)
            If Me.ChangePropertyValue(Me.m_SchoolContactViewModel, value, "") Then
                RaisePropertyChanged(NameOf(SchoolContactViewModel))
            End If
        End Set
    End Property
    Private m_SchoolContactViewModel As ContactViewModel

    Public Property CentreContactViewModel As ContactViewModel
        Get
            Return Me.m_CentreContactViewModel
        End Get
        Set(value As ContactViewModel)
            If Me.ChangePropertyValue(Me.m_CentreContactViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CentreContactViewModel))
            End If
        End Set
    End Property
    Private m_CentreContactViewModel As ContactViewModel

    ''' <summary>
    ''' The backing field m_InAwaitingProvidedView is named differently from the property;
    ''' ResourceAssignmentFilter reads this flag to choose which hire list LoadHireAsync reloads.
    ''' </summary>
    Public Property IsAwaitingProvide As Boolean
        Get
            Return Me.m_InAwaitingProvidedView
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_InAwaitingProvidedView, value, "") Then
                RaisePropertyChanged(NameOf(IsAwaitingProvide))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Until assignments are marked loaded, the getter starts LoadAssignmentsAsync on a thread-pool
    ''' task without waiting and returns Nothing. Once they are loaded, the date comes from the
    ''' first open assignment for this hire, meaning one with no DateReturned, or Nothing if none is
    ''' open. Example: with one assignment already returned and a second still out, the second one's
    ''' DateAssigned is returned.
    ''' </summary>
    Public ReadOnly Property AssignedDate As Date?
        Get
            If ResourceAssignmentsLoaded = False Then
                Task.Run(
                    Async Function()
                        Await LoadAssignmentsAsync()
                    End Function)
                Return Nothing
            End If
            Dim CurrentAssignment = Me.ParentCollection.ResourceAssignmentViewModelCollection.VmFilteredList.FirstOrDefault(Function(x) x.HireID = Me.HireID AndAlso x.DateReturned Is Nothing)
            Return CurrentAssignment?.DateAssigned
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for a hire that is not linked. When the hire is shown inside a tuition
    ''' applicant, that parent is returned directly. Otherwise the first read starts
    ''' LoadTuitionApplicantAsync in the background and returns the field, which is still Nothing at
    ''' that point; later reads return whatever the load stored.
    ''' </summary>
    Public ReadOnly Property TuitionApplicantViewModel As TuitionApplicantViewModel
        Get
            If LinkedHire = False Then
                Return Nothing
            End If

            If TypeOf (ParentCollection.ParentViewModel) Is TuitionApplicantViewModel Then
                Return ParentCollection.ParentViewModel
            End If

            If m_TuitionApplicantViewModel Is Nothing Then
                Task.Run(
                Async Function()
                    Await LoadTuitionApplicantAsync()
                End Function)
                Return Me.m_TuitionApplicantViewModel
            End If

            Return Me.m_TuitionApplicantViewModel
        End Get
    End Property

    ''' <summary>
    ''' Reading this goes through the TuitionApplicantViewModel getter, so it can also start the
    ''' background applicant load.
    ''' </summary>
    Public ReadOnly Property ShowTuitionApplicant As Boolean
        Get
            Return LinkedHire AndAlso TuitionApplicantViewModel IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' The query is evaluated again on each enumeration against the shared filtered list, so it
    ''' includes assignments added later. AssignResourceAsync and the after-save step raise its
    ''' change for that reason.
    ''' </summary>
    Public ReadOnly Property ResourceAssignments As IEnumerable(Of ResourceAssignmentViewModel)
        Get
            Return Me.ParentCollection.ResourceAssignmentViewModelCollection.VmFilteredList.Where(Function(x) x.HireID = Me.HireID)
        End Get
    End Property

    Public Property ResourceAssignmentsLoaded As Boolean
        Get
            Return Me.m_ResourceAssignmentsLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_ResourceAssignmentsLoaded, value, "") Then
                RaisePropertyChanged(NameOf(ResourceAssignmentsLoaded))
            End If
        End Set
    End Property
    Private m_ResourceAssignmentsLoaded As Boolean

    Public Property RemissionEvidenceViewModelCollection As RemissionEvidenceViewModelCollection

    ''' <summary>
    ''' False both when no evidence collection has been created yet and when the loaded collection's
    ''' filtered list is empty.
    ''' </summary>
    Public ReadOnly Property EvidenceExists As Boolean
        Get
            Return RemissionEvidenceViewModelCollection IsNot Nothing AndAlso RemissionEvidenceViewModelCollection.VmFilteredList.Count > 0
        End Get
    End Property

    Public ReadOnly Property Hire_Header As String
        Get
            Return "Hire Details"
        End Get
    End Property

    Public ReadOnly Property Pupil_Header As String
        Get
            Return "Pupil Details"
        End Get
    End Property

    Public ReadOnly Property Teacher_Header As String
        Get
            Return "Teacher Details"
        End Get
    End Property

    Public ReadOnly Property AssignResource_Label As String
        Get
            Return "Assign Resource"
        End Get
    End Property

#End Region

#Region "Derived Properties"
    ''' <summary>
    ''' Whether a deposit is offered follows the chosen activity rate's RequestDeposit flag, not the
    ''' hire's own DepositRequired.
    ''' </summary>
    Public Overrides ReadOnly Property DepositOffered As Boolean
        Get
            Return Me.ActivityRate_RequestDeposit
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string rather than Nothing when the hire lookup is absent.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            If Me.LKHireViewModel Is Nothing Then
                Return ""
            Else
                Return Me.LKHireViewModel.ResourceGroupDsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property StatusIcon As String
        Get
            Return "TransferNone"
        End Get
    End Property

    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            Return ParentCollection.ResourceAssignmentViewModelCollection
        End Get
    End Property

    Public ReadOnly Property TransferedTo As Guid?
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "Overridable Overrides - Class Level Custom Behaviours"
    ''' <summary>
    ''' In design mode the string literal becomes a Date through VB's implicit conversion. Reads
    ''' come from the hire lookup view model, while writes go to the base property.
    ''' </summary>
    Public Overrides Property DepositDate As Date?
        Get
            If IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Me.LKHireViewModel?.DepositDate
        End Get
        Set(value As Date?)
            MyBase.DepositDate = value
        End Set
    End Property
    Public Overrides ReadOnly Property DepositDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(DepositDate), "Deposit Date")
        End Get
    End Property


    ''' <summary>
    ''' A missing lookup gives Nothing, which becomes 0D, so DepositHeld_Formatted then shows a zero
    ''' amount in the current culture's currency format.
    ''' </summary>
    <VSEditor("tblDeposit", "DepositHeld")>
    Public Overrides ReadOnly Property DepositHeld As Decimal
        Get
            If IsDesignMode = True Then
                Return 1
            End If
            Return If(Me.LKHireViewModel?.DepositHeld, 0D)
        End Get
    End Property
    Public Overrides ReadOnly Property DepositHeld_Formatted As String
        Get
            Return DepositHeld.ToString("c")
        End Get
    End Property
    Public Overrides ReadOnly Property DepositHeld_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(DepositHeld), "Deposit Held")
        End Get
    End Property

    Public Overrides ReadOnly Property ProgressedTo As Guid?
        Get
            Return LKHireViewModel?.ProgressedTo
        End Get
    End Property

    ''' <summary>
    ''' There are three cases: Nothing when no pupil-activity lookup is loaded, an empty string when
    ''' that lookup holds no PupilID, and otherwise the stored first name. LastName follows the same
    ''' order.
    ''' </summary>
    Public Overrides ReadOnly Property FirstName As String
        Get
            If IsDesignMode Then
                Return "(FirstName)"
            End If
            If LKPupilActivityViewModel Is Nothing Then Return Nothing
            If LKPupilActivityViewModel.GetValue(Of Guid?)(NameOf(PupilID)) Is Nothing Then
                Return ""
            End If

            Return LKPupilActivityViewModel.GetValue(Of String)(NameOf(FirstName))
        End Get
    End Property

    Public Overrides ReadOnly Property LastName As String
        Get
            If IsDesignMode Then
                Return "(LastName)"
            End If
            If LKPupilActivityViewModel Is Nothing Then Return Nothing
            If LKPupilActivityViewModel.GetValue(Of Guid?)(NameOf(PupilID)) Is Nothing Then
                Return ""
            End If

            Return LKPupilActivityViewModel.GetValue(Of String)(NameOf(LastName))
        End Get
    End Property
#End Region

#Region "Filters"
    ''' <summary>
    ''' For each named lookup, archived entries are dropped and that lookup's rules are applied; any
    ''' other name falls through to the base class. For ServiceType, when the user's area filter is
    ''' on and the user has an area, an entry stays only if it has no area or the user's own area.
    ''' Example: with user area A, entries with area A or with none are kept and area B is removed.
    ''' A user with no area gets no area filtering.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case NameOf(ActivityRate)
                Return LKList?.Where(Function(a) Me.FilterActivityRate(a)).ToList()
            Case NameOf(ServiceType)
                Dim FilteredList = LKList?.Where(Function(a) Me.FilterServiceType(a))
                If FilteredList IsNot Nothing AndAlso XperiosViewModel.CurrentUserModel.ApplyAreaFilter = True Then
                    If XperiosViewModel.CurrentUserModel.Area IsNot Nothing Then
                        FilteredList = FilteredList.Where(Function(a) CType(a, ILKServiceTypeViewModel).Area Is Nothing OrElse CType(a, ILKServiceTypeViewModel).Area = XperiosViewModel.CurrentUserModel.Area)
                    End If
                End If

                Return FilteredList?.ToList
            Case NameOf(ResourceType)
                Return LKList?.Where(Function(a) Me.FilterResourceType(a)).ToList()
            Case NameOf(Remission)
                Return LKList.Where(Function(a) Me.FilterRemission(a)).ToList()
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    ' Only non-archived hire rates (type "H") are offered.
    Private Function FilterActivityRate(x As ILKBaseViewModel) As Boolean
        Return Not x.Archive AndAlso DirectCast(x, ILKActivityRateViewModel).ActivityRateType = "H"
    End Function

    ' Only non-archived service types of a resource hire category are offered.
    Private Function FilterServiceType(x As ILKBaseViewModel) As Boolean
        ' The category stored on the lookup is cast to ServiceTypeCategoryEnum before
        ' IsResourceHireServiceType judges it.
        Return Not x.Archive AndAlso ServiceTypeModel.IsResourceHireServiceType(CType(DirectCast(x, ILKServiceTypeViewModel).ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum))
    End Function

    Private Function FilterResourceType(x As ILKBaseViewModel) As Boolean
        Return Not x.Archive
    End Function

    Private Function FilterRemission(x As ILKBaseViewModel) As Boolean
        Return Not x.Archive
    End Function

#End Region

#Region "Core Settings"

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex

        End Select

    End Function
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName

        End Select

        Return False
    End Function
    ''' <summary>
    ''' Pupil lookup is left to the tuition applicant, so calling this on a hire always throws.
    ''' </summary>
    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        Throw New NotSupportedException("TuitionApplicantViewModel handles pupil lookup")
    End Function

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Exiting here returns Nothing rather than a ServerReplyContext, so callers receive a null
        ' reply in that case.
        If m_Logged Then Exit Function

        'Refresh data
        'ordered according to hire
        'ensure remission applied correctly to Hire and PupilActivity data
        Await LoadHireAsync()

        'Then reload data that depend on Hire and PupilActivity layers
        'Ensure deposit value is updated
        m_HasDeposit = Nothing
        'Need to ensure that the rate is correctly reflected by the hire transaction
        Await ApplyActivityRateAsync(ForceApply:=True)

        'Just before completing the Create/Save Hire Command (to Web API) 
        'ensure that the remission basket, items and evidence are updated for this Hire
        If Remission IsNot Nothing Then
            Await GetRemissionAssessmentsAsync(True)
        End If

        RaisePropertyChanged(NameOf(ResourceAssignmentsLoaded))
        RaisePropertyChanged(NameOf(ResourceAssignments))

        ' Clearing the cached applicant makes the next TuitionApplicantViewModel read load it
        ' again.
        m_TuitionApplicantViewModel = Nothing


        ' The service-type behaviour runs last, after the hire list, rate terms and remission
        ' evidence have been refreshed.
        Await ServiceTypeCustomBehaviour.AfterUpdateUserCodeAsync()

        ' SaveDataAsync goes on to clear Modified only on a reply that reports success.
        Return New ServerReplyContext
    End Function

    ' Set when the hire's after-update work is not to run; nothing in this program sets it.
    Private m_Logged As Boolean
    ' Whether the hire has a deposit; cleared after each save, as the deposit may have changed.
    Private m_HasDeposit As Boolean?

    ''' <summary>
    ''' How the hire is calculated, by its service type (see ServiceTypeCategory).
    ''' </summary>
    Public ReadOnly Property ServiceTypeCustomBehaviour As HireServiceTypeCustomBehaviour
        Get
            ' Created on first use and then kept for the life of this view model, which it
            ' receives through Me.
            If m_ServiceTypeCustomBehaviour Is Nothing Then m_ServiceTypeCustomBehaviour = New HireServiceTypeCustomBehaviour(Me)
            Return m_ServiceTypeCustomBehaviour
        End Get
    End Property
    Private m_ServiceTypeCustomBehaviour As HireServiceTypeCustomBehaviour

    ''' <summary>
    ''' The hire takes its activity rate's terms, as on choosing the rate (PropertyModified):
    ''' delivery offered where the rate offers it, a deposit where the rate asks one. Without
    ''' ForceApply a hire that already has delivery or a deposit set keeps its own choice; a term
    ''' that already matches the rate is left alone, so nothing is marked changed for it.
    ''' </summary>
    Private Function ApplyActivityRateAsync(ForceApply As Boolean) As Task
        If ActivityRate Is Nothing Then Return Task.CompletedTask
        ' Example: with ForceApply False and DeliveryOffered already True, nothing changes even if
        ' the rate offers no delivery. With ForceApply True, both terms are set to the rate's
        ' values.
        If Not ForceApply AndAlso (DeliveryOffered OrElse DepositRequired) Then Return Task.CompletedTask
        If DeliveryOffered <> ActivityRate_OfferDelivery Then DeliveryOffered = ActivityRate_OfferDelivery
        If DepositRequired <> ActivityRate_RequestDeposit Then DepositRequired = ActivityRate_RequestDeposit
        Return Task.CompletedTask
    End Function

    ''' <summary>
    ''' The hire's remission evidence, read again when Reload is set or none is held yet.
    ''' </summary>
    Private Async Function GetRemissionAssessmentsAsync(Reload As Boolean) As Task(Of ServerReplyContext)
        ' In both cases LoadHireRemissionEvidenceAsync runs and creates a new collection; Reload
        ' only clears the old one first, so EvidenceExists reads False until the new collection is
        ' set.
        If Reload Then RemissionEvidenceViewModelCollection = Nothing
        Return Await LoadHireRemissionEvidenceAsync()
    End Function

#End Region

#Region "Hire Specific"
    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            Return Me.ServiceType_ServiceTypeLK
        End Get
    End Property

    'used to determine how to calculate the hire after create
    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            Return CType(Me.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
        End Get
    End Property

    Public Async Function LoadAssignmentsAsync() As Task(Of ServerReplyContext)

        ' A non-null shared collection on the parent is treated as already loaded; only a missing
        ' one makes the parent load assignments for this HireID. In both paths
        ' ResourceAssignmentsLoaded ends True, even when the parent's reply reports failure, which
        ' stops AssignedDate from starting further loads.
        If Me.ResourceAssignmentViewModelCollection IsNot Nothing Then
            ResourceAssignmentsLoaded = True
            Return New ServerReplyContext(True)
        End If

        Dim lookup As ServerReplyContext = Await ParentCollection.LoadAssignmentsAsync(Me.HireID)

        ResourceAssignmentsLoaded = True

        Return lookup

    End Function

    Public Async Function LoadHireRemissionEvidenceAsync() As Task(Of ServerReplyContext)

        ' A new collection replaces any earlier one on each call. Evidence rows are matched from
        ' this HireID to the evidence's HireID.
        RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection(RootViewModel, Me)

        Dim operation = Await RemissionEvidenceViewModelCollection.GetItemsByHireIDAsync(HireID)

        Return operation
    End Function

    Public Async Function LoadHireAsync() As Task(Of ServerReplyContext)

        ' A hire with no HireID yet is reported as a success without reloading anything.
        If Me.HireID = Nothing Then
            Return New ServerReplyContext(True)
        End If
        ' This reloads the parent's whole lookup list of hires, narrowed by
        ' ResourceAssignmentFilter, rather than this hire alone.
        Dim operation = Await Me.ParentCollection.LoadLookupHiresAsync(False, ResourceAssignmentFilter)

        Return operation


    End Function

    ''' <summary>
    ''' The list of hires the hire was loaded into: those of its service type category awaiting
    ''' their resources (IsAwaitingProvide), or Nothing for any other list.
    ''' </summary>
    Public ReadOnly Property ResourceAssignmentFilter As ServiceTypeCategoryEnum?
        Get
            ' Example: a hire in the awaiting-provide list whose category is X yields X. Otherwise
            ' the result is Nothing, and that is what LoadHireAsync passes to the parent.
            If IsAwaitingProvide Then Return ServiceTypeCategory
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Turns a change to the pupil's consent collection into a change notification for
    ''' PupilConsentDetails_Visible, so bound visibility is re-read.
    ''' </summary>
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "ContactConsentViewModelCollection"
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

    Private Async Function LoadLookupTeacherAsync() As Task(Of ServerReplyContext)
    End Function

    Protected Friend Async Function AssignResourceAsync(ResourceViewModel As ResourceViewModel,
                                                        MarkAsProvided As Boolean,
                                                        DateReturnDue As Date?) As Task

        ' The shared collection builds and adds the assignment. The two notifications afterwards
        ' make bindings re-read the loaded flag and the per-hire list, which filters the shared
        ' list live.
        Await Me.ParentCollection.ResourceAssignmentViewModelCollection.AddResourceAssignmentAsync(ResourceViewModel, Me, MarkAsProvided, DateReturnDue)

        RaisePropertyChanged(NameOf(ResourceAssignmentsLoaded))
        RaisePropertyChanged(NameOf(ResourceAssignments))

    End Function

    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        ' Calculation is handed entirely to the service-type behaviour, and its reply is returned
        ' as received.
        Dim calculate As ServerObjectReplyContext(Of CalculationOutput) = Await Me.ServiceTypeCustomBehaviour.CalculateValuesAsync(AcademicYearTerm)
        If calculate.Cancel Then Return calculate
        Return calculate
    End Function

    Public Async Function DefineEditStartDateAsync() As Task(Of ServerReplyContext)

    End Function

#End Region

End Class
