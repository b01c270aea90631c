Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds view models of audition evidence. Lookup loaders fill items from lookup models only,
''' with no full model, while the list loaders fill them from full models.
''' </summary>
Public Class AuditionEvidenceViewModelCollection
  Inherits ListBaseViewModelCollection(Of AuditionEvidenceViewModel)
  'NOTES
  'This class is a Collection of AuditionEvidenceViewModel
  'It can have applied filters and sort criteria.
  'The class is also used as a parameter Object to the Proxy Server calls so the properties must be JSON Serializable
  'The Properties must be Public

  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    ' Root, parent and dependency flag are set before InitialiseViewModel runs, so
    ' initialisation can read them.
    MyBase.New()
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False


    'Auto Create Any Dependancy Controls to prevent Duplicate Instances
    Me.InitialiseViewModel()
  End Sub


#Region "Column Properties"

#Region "AuditionEvidenceModel"

  Public ReadOnly Property AuditionApplicant_ColLabel As String
    Get
      ' A label set for the user wins. Otherwise the label comes from XperiosLanguage under the
      ' same key.
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("AuditionApplicant", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AuditionEvidence_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("AuditionEvidence", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("AuditionEvidence", "Audition Evidence")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AuditionEvidenceDsc_ColLabel As String
    Get
      ' This column has its own key but the same fallback text as AuditionEvidence, so the two
      ' read alike unless one is relabelled.
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("AuditionEvidenceDsc", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("AuditionEvidenceDsc", "Audition Evidence")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property DateEvidenceProvided_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("DateEvidenceProvided", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property FileExtension_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("FileExtension", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property LinkURL_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("LinkURL", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property MediaType_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("MediaType", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
      End If
      Return LabelDsc
    End Get
  End Property

#End Region

#Region "LKAuditionEvidenceModel"

#End Region

#Region "AuditionApplicantModel"

#Region "AuditionEvidenceModel"

#End Region

#Region "AuditionApplicantModel"

#End Region

#Region "AuditionModel"

#Region "AuditionEvidenceModel"

#End Region

#Region "AuditionApplicantModel"

#End Region

#Region "AuditionModel"

#End Region

#Region "AuditionGenreModel"

#End Region

#Region "LKAuditionModel"

#End Region

#Region "PerformerModel"

#Region "AuditionEvidenceModel"

#End Region

#Region "AuditionApplicantModel"

#End Region

#Region "AuditionModel"

#End Region

#Region "AuditionGenreModel"

#End Region

#Region "LKAuditionModel"

#End Region

#Region "LKGenreModel"

#Region "GenreModel"

#Region "AuditionGenreModel"

#End Region

#Region "LKGenreModel"

#Region "LKGenreModel"

#End Region

#End Region

#End Region

#Region "LKPerformerModel"

#Region "AuditionApplicantModel"

#End Region

#Region "LKPerformerModel"

#End Region

#End Region

#Region "PeerMentorModel"

#Region "AuditionApplicantModel"

#End Region

#Region "PeerMentorModel"

#Region "PeerMentorSessionModel"

#Region "AuditionBoardMeetingModel"

#End Region

#Region "LKAuditionApplicantModel"

#End Region

#End Region

#Region "PeerMentorSessionModel"

#Region "AuditionBoardMeetingModel"

#End Region

#Region "LKAuditionApplicantModel"

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "PerformerModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#Region "AuditionIdealCategoryListViewModel"

#End Region

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "AuditionIdealsModel"

#Region "AuditionIdealCategoryListViewModel"

#End Region

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#Region "AuditionIdealCategoryListViewModel"

#End Region

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "LKIdealsCategoryModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "LKIdealsModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "ReviewIdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "LKIdealsModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "ReviewIdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "LKIdealsModel"

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "AuditionModel"

#Region "AuditionEvidenceModel"

#End Region

#Region "AuditionApplicantModel"

#End Region

#Region "AuditionModel"

#End Region

#Region "AuditionGenreModel"

#End Region

#Region "LKAuditionModel"

#End Region

#Region "PerformerModel"

#Region "AuditionEvidenceModel"

#End Region

#Region "AuditionApplicantModel"

#End Region

#Region "AuditionModel"

#End Region

#Region "AuditionGenreModel"

#End Region

#Region "LKAuditionModel"

#End Region

#Region "LKGenreModel"

#Region "GenreModel"

#Region "AuditionGenreModel"

#End Region

#Region "LKGenreModel"

#Region "LKGenreModel"

#End Region

#End Region

#End Region

#Region "LKPerformerModel"

#Region "AuditionApplicantModel"

#End Region

#Region "LKPerformerModel"

#End Region

#End Region

#Region "PeerMentorModel"

#Region "AuditionApplicantModel"

#End Region

#Region "PeerMentorModel"

#Region "PeerMentorSessionModel"

#Region "AuditionBoardMeetingModel"

#End Region

#Region "LKAuditionApplicantModel"

#End Region

#End Region

#Region "PeerMentorSessionModel"

#Region "AuditionBoardMeetingModel"

#End Region

#Region "LKAuditionApplicantModel"

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "PerformerModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#Region "AuditionIdealCategoryListViewModel"

#End Region

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "AuditionIdealsModel"

#Region "AuditionIdealCategoryListViewModel"

#End Region

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#Region "AuditionIdealCategoryListViewModel"

#End Region

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "LKIdealsCategoryModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "LKIdealsModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "ReviewIdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "LKIdealsModel"

#Region "IdealsCategoryModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "IdealsCategoryModel"

#End Region

#Region "IdealsModel"

#End Region

#End Region

#End Region

#Region "ReviewIdealsModel"

#Region "AuditionIdealsModel"

#End Region

#Region "LKIdealsModel"

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "LKAuditionEvidenceModel"

#End Region

#End Region

#End Region


#Region "View Models"

#End Region

#End Region

#Region "Update Process"

  Public Sub IncrementUpdateStages()
    ' One stage is added when any item is added, modified or deleted, however many there are.
    ' Without a root view model nothing is counted.
    If Not Me.RootViewModel Is Nothing Then
      'Only increment the Update Stages if the collection was modified by the UI
      If VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub


#End Region

#Region "Name Value List Column"

#End Region

#Region "Constructors"


#End Region

#Region "List Handling"


  ''' <summary>
  ''' Get A Specific AuditionEvidenceViewModel.
  ''' </summary>
  ''' <param name="ID">The ID of the AuditionEvidenceViewModel to return</param>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionEvidenceViewModel))
    Dim ServerReply As New ServerObjectReplyContext(Of AuditionEvidenceViewModel)()
    Using DP = New AuditionEvidenceProxy(Me.UseMaster, False)
      Dim LookupServerReply = Await DP.AuditionEvidenceLookupItemAsync(ID)
      ' A failure copies the server error into the reply and leaves the list and current item as
      ' they were.
      If Not LookupServerReply.Success Then
        ServerReply.SetError(LookupServerReply.ErrorContext, "")
        Return ServerReply
      Else
        ' The item is built from the lookup model alone, with Nothing for the full model, and
        ' then becomes the current item.
        Dim ListItem As New AuditionEvidenceViewModel(Me, True, Nothing, New LKAuditionEvidenceViewModel() With {.LKAuditionEvidenceModel = LookupServerReply.Model}, False)
        Await ListItem.InitialiseDataloadAsync()
        ServerReply.ReplyObject = ListItem
        Await Me.SetCurrentListItemAsync(ListItem)
      End If

    End Using
    Return ServerReply
  End Function

  ''' <summary>
  ''' Get all AuditionEvidence as a List of ListItem
  ''' </summary>
  ''' <param name="Predicate">Optional Selection Predicate to restrict the number of AuditionEvidence returned</param>
  ''' <param name="ClearList">Optional Flag to toggle clearing the List</param>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so a failed reply leaves it empty.
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using DP = New AuditionEvidenceProxy(Me.UseMaster, False)
      'Get the Server Reply
      Dim ServerReply = Await DP.AuditionEvidenceLookupAsync(Predicate)
      If Not ServerReply.Success Then
        Return ServerReply.ToServerReplyContext()
      End If

#Disable Warning BC42016 ' Conversion from 'LKAuditionEvidenceModel' to 'AuditionEvidenceModel'.
      For Each Model In ServerReply.ModelList
        ' Nothing in this loop adds to VmList. Items reach the list through the constructor
        ' receiving this collection.
        Dim ListItem As New AuditionEvidenceViewModel(Me, True, Nothing, New LKAuditionEvidenceViewModel() With {.LKAuditionEvidenceModel = Model}, False)
        Await ListItem.InitialiseDataloadAsync()
      Next
#Enable Warning BC42016 ' Conversion from 'LKAuditionEvidenceModel' to 'AuditionEvidenceModel'.
    End Using

    ' The current record is moved to the first active item only after a successful load.
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetFirstActive)
    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Get all AuditionEvidence for the specified  AuditionApplicant as a List of ListItem
  ''' </summary>
  Public Async Function GetLookupByAuditionApplicantAsync(AuditionApplicant As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so a failed reply leaves it empty. Unlike
    ' GetLookupListAsync, the current record is not reset here.
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using DP = New AuditionEvidenceProxy(Me.UseMaster, False)
      'Get the Server Reply
      Dim ServerReply = Await DP.AuditionEvidenceLookupByAuditionApplicantAsync(AuditionApplicant)
      If Not ServerReply.Success Then
        Return ServerReply.ToServerReplyContext()
      End If

#Disable Warning BC42016 ' Conversion from 'LKAuditionEvidenceModel' to 'AuditionEvidenceModel'.
      For Each Model In ServerReply.ModelList
        ' When appending, items whose AuditionEvidence id is already listed are skipped. After a
        ' clear no check is needed. Each check scans the whole list.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.AuditionEvidence = Model.AuditionEvidence) Then Continue For
        Dim ListItem As New AuditionEvidenceViewModel(Me, True, Nothing, New LKAuditionEvidenceViewModel() With {.LKAuditionEvidenceModel = Model}, False)
        Await ListItem.InitialiseDataloadAsync()
      Next
#Enable Warning BC42016 ' Conversion from 'LKAuditionEvidenceModel' to 'AuditionEvidenceModel'.
    End Using

    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Get always a  single specific AuditionEvidence item as a ListItem
  ''' </summary>
  ''' <param name="ID">The unique ID value for the specific AuditionEvidence</param>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    'Respond to an external API call to the WebService
    'Get the Master or ReadOnly list item. Both collections can be manipulated or read only

    Dim ServerReply = Await New AuditionEvidenceProxy(Me.UseMaster, False).GetAuditionEvidenceModelAsync(ID)
    ' A failed reply or a missing model leaves the list untouched. Only a found record replaces
    ' the list contents.
    If ServerReply.Success AndAlso Not ServerReply.Model Is Nothing Then
      'Force the ViewModel Collection to be refreshed to prevent duplicate entries
      Me.VmList.Clear() '  Have to clean upto reuse same list for callbacks

      'Add an AuditionEvidence to the list of records. The List may already contain the record unless we cleared the lsit above
      Dim ListItem = Await New AuditionEvidenceViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

      'Some List pages will use shared Dependancy ViewModels to minimise cross references
      If Not Me.IsDependancyViewModel Then
        'Check if we have not read the Lookups
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If
      'Raise the Change Events for the View to pickup the change
      Me.RaisePropertyChanged("VmList")
      ' Lookups are loaded only when this collection is not a shared dependency view model.
      Me.RaisePropertyChanged("VmFilteredList")

    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Get all AuditionEvidence as a List of ListItem
  ''' </summary>
  ''' <param name="Offset">The Offset of the first record in the collection to return. Default is 0</param>
  ''' <param name="Take">The maximum Number of records to return. Default is Int32.MaxValue or 2147483647</param>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    'Respond to an external API call to the WebService
    'Get the Master or ReadOnly list item. Both collections can be manipulated or read only
    Using DP = New AuditionEvidenceProxy(Me.UseMaster, False)
      'Get the Server Reply
      Dim ServerReply = Await DP.GetAuditionEvidenceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      'Check if Browse or List Only.
      'In this scenario we instantiate all AuditionEvidence rather than just the Lookup properties and populate the list in the ViewModel Collection
      Await LoadListAsync(ServerReply, Offset = 0)

      ' The list was cleared only when Offset is 0, and other offsets append. For example,
      ' Offset 0, Take 50 loads the first 50 fresh, and Offset 50, Take 50 then adds the next
      ' 50.
      Return ServerReply.ToServerReplyContext()
    End Using

  End Function


  ''' <summary>
  ''' Get a list of  AuditionEvidence Models for the specified  AuditionApplicant.
  ''' </summary>
  ''' <param name="AuditionApplicant">The AuditionApplicant of the  AuditionEvidence to return</param>
  Public Async Function GetItemsByAuditionApplicantAsync(AuditionApplicant As Guid,
                                             Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionEvidenceModel))
    'Respond to an external API call to the WebService
    'Get all AuditionEvidence as a Lookup
    Dim ServerReply = Await New AuditionEvidenceProxy(Me.UseMaster, False).GetAuditionEvidenceModelListByAuditionApplicantAsync(AuditionApplicant)

    'Check if Browse or List Only.
    'In this scenario we instantiate all AuditionEvidence rather than just the Lookup properties and populate the list in the ViewModel Collection
    Await LoadListAsync(ServerReply, ClearList)

    'Some List pages will use shared Dependancy ViewModels to minimise cross references
    If Not Me.IsDependancyViewModel Then
      'Check if we have not read the Lookups
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If


    ' ClearList defaults to False here, so results are added to what is already listed.
    ' LoadListAsync does no duplicate check.
    Return ServerReply
  End Function

  ''' <summary>
  ''' Load a List of AuditionEvidenceModels and create the required number of ViewModels
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AuditionEvidenceModel), Optional ClearList As Boolean = True) As Task
    ' A failure returns before clearing, so the current list survives and no change events are
    ' raised, unlike the lookup loaders, which clear first.
    If Not ServerReply.Success Then Return

    'Clear the list if Offset is 0
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    'Process the results
#Disable Warning BC42016 ' Conversion from 'AuditionEvidenceModel' to 'AuditionEvidenceModel'.
    For Each Model In ServerReply.ModelList
      Dim ListItem As New AuditionEvidenceViewModel(Me, True, Model, Nothing, False)
      Await ListItem.InitialiseDataloadAsync()
    Next
#Enable Warning BC42016 ' Conversion from 'AuditionEvidenceModel' to 'AuditionEvidenceModel'.

    'Raise the Change Events for the View to pickup the change
    Me.RaisePropertyChanged("VmList")
    Me.RaisePropertyChanged("VmFilteredList")
  End Function


  ''' <summary>
  ''' Load a List of AuditionEvidenceModels and create the required number of ViewModels
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of AuditionEvidenceModel)) As Task
    ' Items are matched by AuditionEvidence id. A match keeps its view model and takes the new
    ' model. Listed items absent from ItemList stay. Linked tables are loaded for every item,
    ' one after another, and no change events are raised.
    For Each Model In ItemList
      'Set the Datarow in or create a new ViewModel
      Dim ListItem = Me.VmList.Where(Function(x) x.AuditionEvidence = Model.AuditionEvidence).FirstOrDefault()
      If ListItem Is Nothing Then
        ListItem = New AuditionEvidenceViewModel(Me, True, Model, Nothing, False)
      Else
        ListItem.ItemModel = Model
      End If

      Await ListItem.InitialiseDataloadAsync()
      'Now Load List Items
      Await ListItem.GetLinkedTablesAsync()
    Next
  End Function

#End Region

#Region "Database Update Functions"

  ''' <summary>
  ''' Update All AuditionEvidenceViewModels
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AppState) As Task(Of ServerReplyContext)
    ' The steps run in a fixed order: before hooks, one save, lookup refresh, sync of adds and
    ' deletes, after hooks, then acceptance. Any failing step returns its reply at once and
    ' leaves the later steps undone.
    Dim ServerReplyContext As New ServerReplyContext()
    Dim DP As New AuditionEvidenceProxy(Me.UseMaster, False)
    Dim AddedAuditionEvidenceList As New List(Of AuditionEvidenceModel)
    Dim DeletedAuditionEvidenceList As New List(Of Guid)

    ' The before-process hook runs on every item, changed or not. The first failure stops the
    ' whole update before anything reaches the server.
    For Each Item In Me.VmList
      ServerReplyContext = Await Item.BeforeUpdateProcessUserCodeAsync()
      If Not ServerReplyContext.Success Then Return ServerReplyContext
    Next

    ' The per-item before hook runs only for items that need saving under ObjectStateAction. A
    ' failure here also returns before any server call.
    For Each Item In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReplyContext = Await Item.BeforeUpdateUserCodeAsync()
      If Not ServerReplyContext.Success Then Return ServerReplyContext
    Next

    'Get a list of Modified Items first
    Dim ModifiedList = (From AuditionEvidenceViewModel In Me.VmList Where Not AuditionEvidenceViewModel.ItemModelBase Is Nothing AndAlso AuditionEvidenceViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select AuditionEvidenceViewModel.ItemModel).ToList
    ' All pending items go to the server in one call. When none are pending, the save, sync,
    ' after-update hooks and progress step are all skipped, but the after-process hooks below
    ' still run.
    If ModifiedList.Count > 0 Then
      'Save in Draft mode
      ServerReplyContext = Await DP.UpdateAuditionEvidenceModelListAsync(ModifiedList)
      If Not ServerReplyContext.Success Then Return ServerReplyContext

      ' Update AuditionEvidence Lookup for all ViewModels
      If ServerReplyContext.Success Then
        ' After the save, each added or modified item has its lookup entry read again from the
        ' server. A failed or empty reply, or an item without a lookup view model, keeps the old
        ' entry.
        For Each Item In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim ServerReply = Await DP.AuditionEvidenceLookupItemAsync(Item.AuditionEvidence)
          If ServerReply.Success AndAlso Not Item.LKAuditionEvidenceViewModel Is Nothing AndAlso Not ServerReply.Model Is Nothing Then
            Item.LKAuditionEvidenceViewModel.LKAuditionEvidenceModel = ServerReply.Model
          End If
        Next
      Else
        Return ServerReplyContext
      End If

      'Update any AuditionEvidence Tables to Sync Server Model
      For Each Item In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' Only items whose lookup view model allows property changes take part in the sync
        ' lists.
        If Item.LKAuditionEvidenceViewModel Is Nothing OrElse Not Item.LKAuditionEvidenceViewModel.ModifyProperties Then Continue For

        ' Added or modified is tested first, so an item reaches the delete list only when it is
        ' not flagged as added or modified.
        If CType(Item.ItemModel, BaseModel).IsAddedOrModified() Then
          ' A fresh model carrying only these seven fields is sent to sync, not the item's own
          ' model.
          Dim NewModel As New AuditionEvidenceModel
          NewModel.AuditionEvidence = Item.AuditionEvidence
          NewModel.AuditionApplicant = Item.AuditionApplicant
          NewModel.AuditionEvidenceDsc = Item.AuditionEvidenceDsc
          NewModel.MediaType = Item.MediaType
          NewModel.FileExtension = Item.FileExtension
          NewModel.LinkURL = Item.LinkURL
          NewModel.DateEvidenceProvided = Item.DateEvidenceProvided
          AddedAuditionEvidenceList.Add(NewModel)
        ElseIf Item.ItemModelBase.IsDeleted() Then
          DeletedAuditionEvidenceList.Add(Item.AuditionEvidence)
        End If
      Next
      ' Adds and changes sync before deletions. Either call failing returns at once, after the
      ' main save has already gone through.
      If AddedAuditionEvidenceList.Count > 0 Then
        ServerReplyContext = Await DP.UpdateAuditionEvidenceListToSyncAsync(True, AddedAuditionEvidenceList)
        If Not ServerReplyContext.Success Then Return ServerReplyContext
      End If


      If DeletedAuditionEvidenceList.Count > 0 Then
        ServerReplyContext = Await DP.DeleteAuditionEvidenceListToSyncAsync(True, DeletedAuditionEvidenceList)
        If Not ServerReplyContext.Success Then Return ServerReplyContext
      End If

      ' After-update hooks run only for items flagged as just added, modified or deleted.
      For Each Item In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
        ServerReplyContext = Await Item.AfterUpdateUserCodeAsync()
        If Not ServerReplyContext.Success Then Return ServerReplyContext
      Next
      'Update the progress, Update AfterProcess code and set to Draft if success
      If Not Me.RootViewModel Is Nothing Then
        ' Progress rises by one per saved batch, not per item, in step with the single stage
        ' added by IncrementUpdateStages.
        Me.RootViewModel.UpdateProgress += 1
      End If
    End If

    ' After-process hooks run on every item. On a failure only the failing item has Modified
    ' cleared, and the method returns before any changes are accepted.
    For Each Item In Me.VmList
      ServerReplyContext = Await Item.AfterUpdateProcessUserCodeAsync()
      If Not ServerReplyContext.Success Then
        Item.Modified = False
        Return ServerReplyContext
      End If
    Next
    'Remove all deleted Items
    For Each Item In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ' The loop works on a copy made by ToList, so removing deleted items from VmList inside it
      ' does not disturb the enumeration.
      Item.ItemModel.AcceptAllChanges()
      If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        Me.VmList.Remove(Item)
      End If
    Next
    ' Returns the reply of the last step run. With an empty list this is the fresh context
    ' created at the start.
    Return ServerReplyContext
  End Function

#End Region

#Region "User Code"


  ''' <summary>
  ''' Handle any List Level Form Loads
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' There are no list-level lookups here, so callers always set LookupsLoaded to True.
    Return Await Task.FromResult(True)
  End Function




#End Region

#Region "Supporting Functions"


#End Region


End Class
