Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Runtime.CompilerServices


''' <summary>
''' Collection of application line view models. It either loads its own lookup lists or, as a
''' dependency of a parent view model, reads them from that parent by property name.
''' </summary>
Public Class ApplicationLineViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ApplicationLineViewModel)


    ''' <summary>
    ''' Backing fields, read only when IsDependancyViewModel is False. Until LoadLookups assigns
    ''' them they are Nothing.
    ''' </summary>
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Parameterless constructor used by design mode. It sets no parents, so
    ''' IncrementUpdateStages and UpdateListAsync skip their counting.
    ''' </summary>
    Sub New()

    End Sub


    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)


        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no explicit parent view model, the record card acts as the parent, so
        ' dependency lookups are then read from the record card.
        If IsNothing(ParentViewModel) Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If


        ' Defaults to True, which makes every lookup property defer to ParentViewModel. Pass
        ' False for a collection that loads its own lookups.
        Me.IsDependancyViewModel = IsDependancyViewModel

        'Set the parent view model
        Me.ParentContainerViewModel = ParentContainerViewModel


    End Sub


    ''' <summary>
    ''' Shared by all the GetItemsBy functions. On a failed reply the current items are kept
    ''' rather than cleared, and the selection step below still runs on them.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ApplicationLineModel))

        'Load the items from the lookup
        If ServerReply.Success Then

            'Clear the vm list
            vmList.Clear()

            ' Each model from the reply gets a new view model, created with this collection
            ' passed in.
            For Each Model In ServerReply.ModelList

                Dim newViewModel As ApplicationLineViewModel

                newViewModel = New ApplicationLineViewModel(Me, True) With {
                    .ItemModelBase = Model
                }
            Next

            'Raise a property changed
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If


        'Set first Item selected
        If vmList.Count > 0 Then
            ' Runs outside the Success branch, so it also reselects in a list kept from an
            ' earlier load.
            SetSelected(-1, True)
        End If


    End Sub


    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it, so views bound to the old
    ''' instance only follow after the vmList change notification below. Used for lines that
    ''' arrive inside a parent's reply, so no server call or lookup load happens here.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of ApplicationLineModel))


        'Reload the list
        vmList = New System.Collections.ObjectModel.ObservableCollection(Of ApplicationLineViewModel)

        'Load the items from the lookup


        For Each Model In ItemList

            Dim newViewModel As ApplicationLineViewModel
            newViewModel = New ApplicationLineViewModel(Me, True) With {
                .ItemModel = Model
            }
        Next


        'Set first Item selected
        If vmList.Count > 0 Then
            ' Here the selection is set before the change notifications, the reverse of the
            ' order in LoadList.
            SetSelected(-1, True)
        End If

        'Raise a property changed
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub


    Public Function Add(ApplicationLineModel As ApplicationLineModel) As ApplicationLineViewModel

        ' ID is taken from the model's ApplicationLine key so that RefreshModifiedItem can
        ' later find this line by that value.
        Dim newViewModel As New ApplicationLineViewModel(Me, True) With {
                    .ID = ApplicationLineModel.ApplicationLine,
                    .ItemModelBase = ApplicationLineModel
                }

        Return newViewModel

    End Function


    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Precondition: ID matches a line in vmList.
        Dim Model = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        ' An empty property name tells bindings that every property of the line has changed.
        Model.RaisePropertyChanged("")

    End Sub


    ''' <summary>
    ''' Adds at most one stage however many lines are pending. For example, three modified lines
    ''' and one deleted line still add one. Lines with no ItemModelBase are not counted.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        'Increment the UpdateStages by one if any list items are flagged as Add, Modify or Delete
        If Not ParentRecordCardViewModel Is Nothing AndAlso
           vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
            ' Uses the same test as UpdateListAsync, which adds one to UpdateProgress. When
            ' both are called, a collection with pending lines adds one to each counter.
            ParentRecordCardViewModel.UpdateStages += 1
        End If


    End Sub


    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' In dependency mode the list is read by name from the parent view model, so the
            ' parent must expose a property called VATCodeLK of this exact type. A value
            ' assigned through the setter is kept in the field but not returned while
            ' IsDependancyViewModel is True.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                ' Builds a new filtered list on every read, so archived codes are left out of
                ' the choices. Relies on VATCodeLK having been assigned, which LoadLookups
                ' does on both success and failure.
                Return VATCodeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Else
                Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return ServiceTypeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                Return BursaryLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK")
            Else
                Return m_ExamBoardCentreLK
            End If
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            m_ExamBoardCentreLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")
            Else
                Return ExamBoardCentreLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                Return ExamBoardGradeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                Return SubjectLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    ''' <summary>
    ''' Sample collection holding one design-time line for the designer.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationLineViewModelCollection_DesignMode() As ApplicationLineViewModelCollection

        Get
            Dim ViewModel As New ApplicationLineViewModelCollection
            ViewModel.vmList.Add(ApplicationLineViewModel.ApplicationLineViewModel_DesignMode)
            Return ViewModel

        End Get

    End Property



#Region "Model Server Procedures"

    'Retrieve the ApplicationLine list

    Public Async Function GetItem(ID As Guid, ApplicationLineDependantsFlag As ApplicationLineDependantEnum) As Threading.Tasks.Task(Of ServerReplyContext)


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineAsync(ID, ApplicationLineDependantsFlag, False)

        ' A failed reply, or a reply with no model, leaves vmList and its selection as they
        ' were, and no lookups are loaded on that path.
        If ServerReply.Success Then

            'Get the first Item from the Model list
            If Not ServerReply.Model Is Nothing Then

                'Clear the vm list
                vmList.Clear()

                'Create a new ViewModel
                Dim newViewModel As New ApplicationLineViewModel(Me, True) With {
                    .ItemModelBase = ServerReply.Model
                }

                ' The dependants argument is a bit mask and the test is on the masked value.
                ' The consent lines are loaded only when their bit is set, so a mask without
                ' ApplicationLineContactConsents leaves that child collection untouched.
                If (ApplicationLineDependantsFlag And ApplicationLineDependantEnum.ApplicationLineContactConsents) Then
                    newViewModel.ApplicationLineContactConsentViewModelCollection.LoadDependantList(ServerReply.Model.ApplicationLineContactConsentModels)
                End If

                'Load the Lookups
                If Not Me.IsDependancyViewModel Then
                    ' Lookups are awaited before the selection and the notifications, so the
                    ' list is announced only after its lookups are in place.
                    Me.LookupsLoaded = Await LoadLookups()
                End If

                'Set first Item selected
                SetSelected(-1, True)

                'Raise a property changed
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If

        End If

        ' The typed single-model reply is returned as a ServerReplyContext, on failure as well
        ' as success.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Fetches the lines for one additional information form and replaces the list, then loads
    ''' lookups. The reply is returned on failure as well, so callers must check Success
    ''' themselves.
    ''' </summary>
    Public Async Function GetItemsByAdditionalInformationForm(AdditionalInformationForm As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByAdditionalInformationFormAsync(AdditionalInformationForm, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        ' Lookups are loaded only after the list is filled, and only by a collection that is
        ' not a dependency.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by exam centre.
    ''' </summary>
    Public Async Function GetItemsByExamCentre(ExamCentre As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByExamCentreAsync(ExamCentre, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function


    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by exam board grade.
    ''' </summary>
    Public Async Function GetItemsByExamBoardGrade(ExamBoardGrade As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByExamBoardGradeAsync(ExamBoardGrade, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by application.
    ''' </summary>
    Public Async Function GetItemsByApplicationID(ApplicationID As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByApplicationIDAsync(ApplicationID, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by subject.
    ''' </summary>
    Public Async Function GetItemsBySubject(Subject As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineBySubjectAsync(Subject, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by VAT code.
    ''' </summary>
    Public Async Function GetItemsByVATCode(VATCode As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByVATCodeAsync(VATCode, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by the first bursary field
    ''' only.
    ''' </summary>
    Public Async Function GetItemsByBursary1(Bursary1 As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByBursary1Async(Bursary1, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by the second bursary field
    ''' only.
    ''' </summary>
    Public Async Function GetItemsByBursary2(Bursary2 As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByBursary2Async(Bursary2, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by hire information form.
    ''' </summary>
    Public Async Function GetItemsByHireInformationForm(HireInformationForm As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByHireInformationFormAsync(HireInformationForm, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by pupil.
    ''' </summary>
    Public Async Function GetItemsByPupilID(PupilID As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByPupilIDAsync(PupilID, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by medical information form.
    ''' </summary>
    Public Async Function GetItemsByMedicalInformationForm(MedicalInformationForm As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByMedicalInformationFormAsync(MedicalInformationForm, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by the first contact only.
    ''' </summary>
    Public Async Function GetItemsByContact1ID(Contact1ID As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByContact1IDAsync(Contact1ID, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by the second contact only.
    ''' </summary>
    Public Async Function GetItemsByContact2ID(Contact2ID As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByContact2IDAsync(Contact2ID, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by venue contact.
    ''' </summary>
    Public Async Function GetItemsByVenueContactID(VenueContactID As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByVenueContactIDAsync(VenueContactID, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by invoice line transaction.
    ''' </summary>
    Public Async Function GetItemsByInvoiceLineTransID(InvoiceLineTransID As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByInvoiceLineTransIDAsync(InvoiceLineTransID, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationForm, keyed by service type.
    ''' </summary>
    Public Async Function GetItemsByServiceType(ServiceType As Guid, IncludeApplicationLineDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))


        'Declare a Server reply object to hold the stored procedure result
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineModel)

        'Instantiate a new instace of the DataProxy
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Fetch the Models from the server
        ServerReply = Await ApplicationLineProxy.GetApplicationLineByServiceTypeAsync(ServiceType, IncludeApplicationLineDependantsMask, False)

        'Load the list
        LoadList(ServerReply)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function UpdateListAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        ' Returned as it is when no line is pending, and no server call is made.
        Dim ServerReply As New ServerReplyContext

        'Create a new instance of the model proxy object
        Dim ApplicationLineProxy As New ApplicationLineProxy

        'Create a new instance of the model object to update
        Dim ApplicationLineModels As List(Of ApplicationLineModel) = (From ApplicationLine In vmList
                                                                      Where Not ApplicationLine.ItemModelBase Is Nothing AndAlso ApplicationLine.ItemModelBase.IsAddedOrModifiedOrDeleted() = True
                                                                      Select ApplicationLine.ItemModel).ToList()

        'Update the record
        If ApplicationLineModels.Count > 0 Then
            ServerReply = Await ApplicationLineProxy.UpdateApplicationLineListAsync(ApplicationLineModels, False)

            'Increment progress if model in parent record card view model not nothing
            If Not ParentRecordCardViewModel Is Nothing Then
                ' Progress is counted only when a call was actually made, and only when there
                ' is a record card.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply

    End Function

#End Region


#Region "Lookup Procedures"

    Public Overrides Async Function LoadLookups() As Threading.Tasks.Task(Of Boolean)


        ' The flag is set before the first Await, so a second call made while the lookups are
        ' still loading returns True at once instead of fetching them again. A dependency
        ' collection also sets the flag here and fetches nothing.
        If LookupsLoaded = False Then

            'Set LookupsLoaded flag to true to prevent loading the Lookups again for this View Model
            LookupsLoaded = True

            ' Only a collection that is not a dependency fetches lookups; a dependency reads
            ' them from its parent.
            If Not IsDependancyViewModel Then

                ' The seven lookups are fetched one after another, each awaited before the
                ' next one starts.
                Dim serverReply As Models.ServerLKModelListReplyContext(Of Models.LKVATCodeModel)
                Dim VATCodeProxy As New VATCodeProxy
                serverReply = Await VATCodeProxy.VATCodeLookupAsync("", False)

                Dim newLKVATCodeList As New List(Of LKVATCodeViewModel)
                If serverReply.Success Then

                    'Populate a List of LKVATCodeViewModel from the returned Data
                    For Each LKVATCodeModel In serverReply.ModelList
                        Dim newLKVATCodeViewModel As New LKVATCodeViewModel
                        newLKVATCodeViewModel.LKVATCodeModel = LKVATCodeModel
                        newLKVATCodeList.Add(newLKVATCodeViewModel)
                    Next
                    VATCodeLK = newLKVATCodeList

                Else

                    'If there was a problem, then just create an empty list of LKVATCodeViewModels so the page 
                    'does not error when activated
                    VATCodeLK = New List(Of LKVATCodeViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on VATCodeLK
                RaisePropertyChanged("AvailableVATCodeLK")
                ' Raised on this collection so that bindings showing a VAT code name pick up
                ' the new list.
                RaisePropertyChanged("VATCode_DisplayName")
                RaisePropertyChanged("VATCode_DisplayName")
                Dim serverReply2 As Models.ServerLKModelListReplyContext(Of Models.LKTortenixFormModel)
                Dim TortenixFormProxy As New TortenixFormProxy
                serverReply2 = Await TortenixFormProxy.TortenixFormLookupAsync("", False)

                Dim newLKTortenixFormList As New List(Of LKTortenixFormViewModel)
                If serverReply2.Success Then

                    'Populate a List of LKTortenixFormViewModel from the returned Data
                    For Each LKTortenixFormModel In serverReply2.ModelList
                        Dim newLKTortenixFormViewModel As New LKTortenixFormViewModel
                        newLKTortenixFormViewModel.LKTortenixFormModel = LKTortenixFormModel
                        newLKTortenixFormList.Add(newLKTortenixFormViewModel)
                    Next
                    TortenixFormLK = newLKTortenixFormList

                Else

                    'If there was a problem, then just create an empty list of LKTortenixFormViewModels so the page 
                    'does not error when activated
                    TortenixFormLK = New List(Of LKTortenixFormViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on TortenixFormLK
                RaisePropertyChanged("AvailableTortenixFormLK")
                RaisePropertyChanged("TortenixForm_DisplayName")
                ' The form lookup serves the three form fields, so each of their display names
                ' is refreshed.
                RaisePropertyChanged("AdditionalInformationForm_DisplayName")
                RaisePropertyChanged("HireInformationForm_DisplayName")
                RaisePropertyChanged("MedicalInformationForm_DisplayName")
                Dim serverReply3 As Models.ServerLKModelListReplyContext(Of Models.LKServiceTypeModel)
                Dim ServiceTypeProxy As New ServiceTypeProxy
                serverReply3 = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False)

                Dim newLKServiceTypeList As New List(Of LKServiceTypeViewModel)
                If serverReply3.Success Then

                    'Populate a List of LKServiceTypeViewModel from the returned Data
                    For Each LKServiceTypeModel In serverReply3.ModelList
                        Dim newLKServiceTypeViewModel As New LKServiceTypeViewModel
                        newLKServiceTypeViewModel.LKServiceTypeModel = LKServiceTypeModel
                        newLKServiceTypeList.Add(newLKServiceTypeViewModel)
                    Next
                    ServiceTypeLK = newLKServiceTypeList

                Else

                    'If there was a problem, then just create an empty list of LKServiceTypeViewModels so the page 
                    'does not error when activated
                    ServiceTypeLK = New List(Of LKServiceTypeViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on ServiceTypeLK
                RaisePropertyChanged("AvailableServiceTypeLK")
                ' Bindings showing a service type name re-read after the lookup arrives.
                RaisePropertyChanged("ServiceType_DisplayName")
                RaisePropertyChanged("ServiceType_DisplayName")
                Dim serverReply4 As Models.ServerLKModelListReplyContext(Of Models.LKBursaryModel)
                Dim BursaryProxy As New BursaryProxy
                serverReply4 = Await BursaryProxy.BursaryLookupAsync("", False)

                Dim newLKBursaryList As New List(Of LKBursaryViewModel)
                If serverReply4.Success Then

                    'Populate a List of LKBursaryViewModel from the returned Data
                    For Each LKBursaryModel In serverReply4.ModelList
                        Dim newLKBursaryViewModel As New LKBursaryViewModel
                        newLKBursaryViewModel.LKBursaryModel = LKBursaryModel
                        newLKBursaryList.Add(newLKBursaryViewModel)
                    Next
                    BursaryLK = newLKBursaryList

                Else

                    'If there was a problem, then just create an empty list of LKBursaryViewModels so the page 
                    'does not error when activated
                    BursaryLK = New List(Of LKBursaryViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on BursaryLK
                RaisePropertyChanged("AvailableBursaryLK")
                RaisePropertyChanged("Bursary_DisplayName")
                ' Bursary1 and Bursary2 both draw their names from the bursary lookup.
                RaisePropertyChanged("Bursary1_DisplayName")
                RaisePropertyChanged("Bursary2_DisplayName")
                Dim serverReply5 As Models.ServerLKModelListReplyContext(Of Models.LKExamBoardCentreModel)
                Dim ExamBoardCentreProxy As New ExamBoardCentreProxy
                serverReply5 = Await ExamBoardCentreProxy.ExamBoardCentreLookupAsync("", False)

                Dim newLKExamBoardCentreList As New List(Of LKExamBoardCentreViewModel)
                If serverReply5.Success Then

                    'Populate a List of LKExamBoardCentreViewModel from the returned Data
                    For Each LKExamBoardCentreModel In serverReply5.ModelList
                        Dim newLKExamBoardCentreViewModel As New LKExamBoardCentreViewModel
                        newLKExamBoardCentreViewModel.LKExamBoardCentreModel = LKExamBoardCentreModel
                        newLKExamBoardCentreList.Add(newLKExamBoardCentreViewModel)
                    Next
                    ExamBoardCentreLK = newLKExamBoardCentreList

                Else

                    'If there was a problem, then just create an empty list of LKExamBoardCentreViewModels so the page 
                    'does not error when activated
                    ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on ExamBoardCentreLK
                RaisePropertyChanged("AvailableExamBoardCentreLK")
                RaisePropertyChanged("ExamBoardCentre_DisplayName")
                ' Exam centres are shown through the exam board centre lookup.
                RaisePropertyChanged("ExamCentre_DisplayName")
                Dim serverReply6 As Models.ServerLKModelListReplyContext(Of Models.LKExamBoardGradeModel)
                Dim ExamBoardGradeProxy As New ExamBoardGradeProxy
                serverReply6 = Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync("", False)

                Dim newLKExamBoardGradeList As New List(Of LKExamBoardGradeViewModel)
                If serverReply6.Success Then

                    'Populate a List of LKExamBoardGradeViewModel from the returned Data
                    For Each LKExamBoardGradeModel In serverReply6.ModelList
                        Dim newLKExamBoardGradeViewModel As New LKExamBoardGradeViewModel
                        newLKExamBoardGradeViewModel.LKExamBoardGradeModel = LKExamBoardGradeModel
                        newLKExamBoardGradeList.Add(newLKExamBoardGradeViewModel)
                    Next
                    ExamBoardGradeLK = newLKExamBoardGradeList

                Else

                    'If there was a problem, then just create an empty list of LKExamBoardGradeViewModels so the page 
                    'does not error when activated
                    ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on ExamBoardGradeLK
                RaisePropertyChanged("AvailableExamBoardGradeLK")
                ' Bindings showing a grade name re-read after the lookup arrives.
                RaisePropertyChanged("ExamBoardGrade_DisplayName")
                RaisePropertyChanged("ExamBoardGrade_DisplayName")
                Dim serverReply7 As Models.ServerLKModelListReplyContext(Of Models.LKSubjectModel)
                Dim SubjectProxy As New SubjectProxy
                serverReply7 = Await SubjectProxy.SubjectLookupAsync("", False)

                Dim newLKSubjectList As New List(Of LKSubjectViewModel)
                If serverReply7.Success Then

                    'Populate a List of LKSubjectViewModel from the returned Data
                    For Each LKSubjectModel In serverReply7.ModelList
                        Dim newLKSubjectViewModel As New LKSubjectViewModel
                        newLKSubjectViewModel.LKSubjectModel = LKSubjectModel
                        newLKSubjectList.Add(newLKSubjectViewModel)
                    Next
                    SubjectLK = newLKSubjectList

                Else

                    'If there was a problem, then just create an empty list of LKSubjectViewModels so the page 
                    'does not error when activated
                    SubjectLK = New List(Of LKSubjectViewModel)

                End If

                'Raise a property changed to activate any page functions that depend on SubjectLK
                RaisePropertyChanged("AvailableSubjectLK")
                ' Bindings showing a subject name re-read after the lookup arrives.
                RaisePropertyChanged("Subject_DisplayName")
                RaisePropertyChanged("Subject_DisplayName")
            End If
        End If

        ' Always True, even when every lookup call failed, because a failed call leaves an
        ' empty list rather than Nothing. Callers that store this in LookupsLoaded cannot use
        ' it to tell a failed load from a good one.
        Return True

    End Function

#End Region

End Class
