Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums

''' <summary>
''' Collection of TuitionApplicantViewModel items; vmList holds them as IPupilActivityViewModel, so
''' every method here casts back to TuitionApplicantViewModel wherever it needs applicant fields.
''' </summary>
Public Class TuitionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

  ''' <summary>
  ''' Parameterless constructor used by the design-mode instance; it sets no parent, so members that
  ''' read ParentViewModel or ParentRecordCardViewModel need the other constructor.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' ParentViewModel is optional and defaults to the record card, so lookups in dependent mode come
  ''' from the record card unless a closer parent is given; IsDependancyViewModel defaults to True.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                 Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)
    MyBase.New()

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' With no explicit parent, the record card becomes ParentViewModel, which the lookup
    ' properties query through GetValue.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    ' This flag decides whether the lookup properties read from the parent and whether LoadLookups
    ' fetches anything.
    Me.IsDependancyViewModel = IsDependancyViewModel

    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' Rebuilds vmList from a list reply; on a failed reply the existing items stay as they were, and
  ''' selection is still reset if any remain.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel))
    If ServerReply.Success Then
      ' Clearing only happens on success, so a failed reload never empties a list the user is
      ' looking at.
      vmList.Clear()

      For Each item In ServerReply.ModelList
        ' Nothing here adds the new view model to vmList; the only link is the constructor that
        ' gets this collection and True, and the Count check below relies on the list being filled
        ' by then.
        Dim TuitionApplicantViewModel As New TuitionApplicantViewModel(Me, True)
        TuitionApplicantViewModel.ItemModelBase = item
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    ' SetSelected is called only when there is at least one item; with an empty list, selection is
    ' left untouched.
    If vmList.Count > 0 Then
      SetSelected(-1)
    End If
  End Sub

  ''' <summary>
  ''' Fills the list from models already in memory, with no server call; vmList is replaced by a new
  ''' collection instead of cleared, so the two change notifications are what let bound views pick
  ''' up the new instance.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of TuitionApplicantModel))
    vmList = New ObservableCollection(Of IPupilActivityViewModel)

    For Each item In ItemList
      ' Unlike LoadList and Add, this assigns ItemModel rather than ItemModelBase.
      Dim TuitionApplicantViewModel As New TuitionApplicantViewModel(Me, True) With {.ItemModel = item}
    Next

    If vmList.Count > 0 Then
      SetSelected(-1)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub

  ''' <summary>
  ''' Wraps a single model in a new view model attached to this collection and returns it to the
  ''' caller.
  ''' </summary>
  Public Function Add(ByVal TuitionApplicantModel As TuitionApplicantModel) As TuitionApplicantViewModel
    ' ID is set from the model's TuitionApplicant key before the model is attached, so the view
    ' model is identifiable as soon as it exists.
    Dim TuitionApplicantViewModel As New TuitionApplicantViewModel(Me, True) With {.ID = TuitionApplicantModel.TuitionApplicant}
    TuitionApplicantViewModel.ItemModelBase = TuitionApplicantModel
    Add = TuitionApplicantViewModel
  End Function

  ''' <summary>
  ''' Finds the item by ID and raises a change notification on it, so bindings to that one item
  ''' re-read their values.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim Item = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
    Item.RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Adds at most 1 to the parent's UpdateStages per call, and only when at least one item has an
  ''' added, modified or deleted model; for example, two changed items still add 1.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      ' Items without an ItemModelBase (lookup-only rows) are never counted as changes.
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#Region "View and View Model Methods"
#Region "Lookup View Models"


#Region "ServiceType"
  ''' <summary>
  ''' Local store for the service type lookup, read only when the collection is not dependent.
  ''' </summary>
  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

  ''' <summary>
  ''' In dependent mode the getter asks ParentViewModel for a value under this property's name and
  ''' ignores the local field, although the setter always writes the local field.
  ''' </summary>
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))(NameOf(ServiceTypeLK))
      Else
        Return m_ServiceTypeLK
      End If
    End Get
    Set(value As List(Of LKServiceTypeViewModel))
      m_ServiceTypeLK = value
    End Set
  End Property

  ''' <summary>
  ''' Active service types: the ones with Archive False, for pickers that should not offer archived
  ''' entries.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If IsDependancyViewModel Then
        ' In dependent mode the parent's own filtered list is returned as is; no Archive filter is
        ' applied here.
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))(NameOf(AvailableServiceTypeLK))
      Else
        ' Standalone mode filters the local list, so LoadLookups must have run first; it sets an
        ' empty list on a failed fetch, so the query then yields an empty result.
        Return (From LK As LKServiceTypeViewModel In ServiceTypeLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "InterestSource"
  Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)

  ''' <summary>
  ''' Same dependent/local split as ServiceTypeLK; the interest source, prospectus item, form,
  ''' teacher and leave reason regions below all follow this pattern.
  ''' </summary>
  Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))(NameOf(InterestSourceLK))
      Else
        Return m_InterestSourceLK
      End If
    End Get
    Set(value As List(Of LKInterestSourceViewModel))
      m_InterestSourceLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))(NameOf(AvailableInterestSourceLK))
      Else
        Return (From LK As LKInterestSourceViewModel In InterestSourceLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "ProspectusItem"
  Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)

  Public Property ProspectusItemLK As List(Of LKProspectusItemViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKProspectusItemViewModel))(NameOf(ProspectusItemLK))
      Else
        Return m_ProspectusItemLK
      End If
    End Get
    Set(value As List(Of LKProspectusItemViewModel))
      m_ProspectusItemLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableProspectusItemLK As List(Of LKProspectusItemViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKProspectusItemViewModel))(NameOf(AvailableProspectusItemLK))
      Else
        Return (From LK As LKProspectusItemViewModel In ProspectusItemLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "TortenixForm"
  ''' <summary>
  ''' The form lookup serves both the additional information form and the hire information form
  ''' fields of an applicant.
  ''' </summary>
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))(NameOf(TortenixFormLK))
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
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))(NameOf(AvailableTortenixFormLK))
      Else
        Return (From LK As LKTortenixFormViewModel In TortenixFormLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "Teacher"
  Private m_TeacherLK As List(Of LKTeacherViewModel)

  Public Property TeacherLK As List(Of LKTeacherViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))(NameOf(TeacherLK))
      Else
        Return m_TeacherLK
      End If
    End Get
    Set(value As List(Of LKTeacherViewModel))
      m_TeacherLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))(NameOf(AvailableTeacherLK))
      Else
        Return (From LK As LKTeacherViewModel In TeacherLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "LeaveReason"
  Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)

  ''' <summary>
  ''' LeaveReasonLK is also filled directly by LoadMembersLookupByIDAsync, not only by LoadLookups.
  ''' </summary>
  Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))(NameOf(LeaveReasonLK))
      Else
        Return m_LeaveReasonLK
      End If
    End Get
    Set(value As List(Of LKLeaveReasonViewModel))
      m_LeaveReasonLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))(NameOf(AvailableLeaveReasonLK))
      Else
        Return (From LK As LKLeaveReasonViewModel In LeaveReasonLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "ContactTag LK"

#Region "Increment FunctionmyLKContactTagViewModelCollection"
  ''' <summary>
  ''' Selector for LoadListLookups; ContactTag is its only member, so it is the only list loaded on
  ''' demand rather than in LoadLookups.
  ''' </summary>
  Public Enum vmTuitionApplicantListLookupEnum
    ContactTag
  End Enum
#End Region

  Private m_ContactTagLK As List(Of LKContactTagViewModel)

  ''' <summary>
  ''' Unlike the other lookups, this asks ParentRecordCardViewModel rather than ParentViewModel, and
  ''' falls back to the local field when the record card returns Nothing.
  ''' </summary>
  Public Property ContactTagLK As List(Of LKContactTagViewModel)
    Get
      If IsDependancyViewModel Then
        ' Because of this fallback, a list loaded by LoadListLookups is still visible in dependent
        ' mode whenever the record card holds no contact tags.
        Return If(ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))(NameOf(ContactTagLK)), m_ContactTagLK)
      Else
        Return m_ContactTagLK
      End If
    End Get
    Set(value As List(Of LKContactTagViewModel))
      m_ContactTagLK = value
    End Set
  End Property

  ''' <summary>
  ''' Unlike the other Available* properties, this always filters the list returned by ContactTagLK,
  ''' in either mode, and returns Nothing instead of an empty list while contact tags are unloaded.
  ''' </summary>
  Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
    Get
      If ContactTagLK IsNot Nothing Then
        Return (From LK As LKContactTagViewModel In ContactTagLK
                Where LK.Archive = False).ToList
      End If
      Return Nothing
    End Get
  End Property

#End Region
#End Region

  ''' <summary>
  ''' Builds a new collection on every read, holding one design-time applicant, for designer
  ''' previews; assigning to the property name sets the getter's return value.
  ''' </summary>
  Public Shared ReadOnly Property TuitionApplicantViewModelCollection_DesignMode As TuitionApplicantViewModelCollection
    Get
      Dim vm As New TuitionApplicantViewModelCollection()

      vm.vmList.Add(TuitionApplicantViewModel.TuitionApplicantViewModel_DesignMode)

      TuitionApplicantViewModelCollection_DesignMode = vm
    End Get
  End Property

  ''' <summary>
  ''' Typed view of the base class's current selection; the finance command code below reads it to
  ''' reach the applicant's billing collection.
  ''' </summary>
  Public ReadOnly Property CurrentTuitionApplicantViewModel As TuitionApplicantViewModel
    Get
      Return CurrentListViewModel
    End Get
  End Property

  ''' <summary>
  ''' Compares exact runtime types, so a record card of a type derived from
  ''' TuitionApplicantViewModel gives False.
  ''' </summary>
  Public ReadOnly Property ParentViewIsTuition As Boolean
    Get
      Return ParentRecordCardViewModel.GetType Is GetType(TuitionApplicantViewModel)
    End Get
  End Property

  Public ReadOnly Property Tuition_Header As String
    Get
      ' Passes the property name as the key and "Tuition" as the second argument.
      Return GetLanguageString(NameOf(Tuition_Header), "Tuition")
    End Get
  End Property

#Region "Public Function"
  ''' <summary>
  ''' Deleted items are always hidden; with FilterOn, items with Status "C" or "W" are hidden as
  ''' well.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)
    If FilterOn Then
      ' Example: an undeleted item with Status "W" appears when FilterOn is False and is hidden
      ' when it is True; an item with Status "A" appears in both cases.
      Return vmList.Where(Function(a) CType(a, TuitionApplicantViewModel).ObjectState <> ObjectStateEnum.Deleted AndAlso CType(a, TuitionApplicantViewModel).Status <> "C" And CType(a, TuitionApplicantViewModel).Status <> "W")
    Else
      Return vmList.Where(Function(a) CType(a, TuitionApplicantViewModel).ObjectState <> ObjectStateEnum.Deleted)
    End If
  End Function

  ''' <summary>
  ''' Loads one applicant by ID and, if the server returns a model, makes it the only item in the
  ''' list; the reply is returned whatever the outcome so the caller can check Success.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim ServerReply As ServerModelReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantAsync(ID)

      If ServerReply.Success Then
        ' A successful reply with no model leaves the list and selection unchanged.
        If ServerReply.Model Is Nothing Then
        Else
          vmList.Clear()

          ' Lookups are loaded after the item exists, so the display-name notifications raised by
          ' LoadLookups reach a populated list.
          Dim TuitionApplicantViewModel As New TuitionApplicantViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
          ' Dependent collections skip this because their lookups come from the parent.
          If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups()
          End If

          SetSelected(-1)

          Me.RaisePropertyChanged("vmList")
          Me.RaisePropertyChanged("vmFilteredList")
        End If
      End If
    End With
    Return ServerReply
  End Function

  ''' <summary>
  ''' Every GetItemsBy* method follows the same pattern: query the proxy by one key, rebuild the
  ''' list through LoadList, then load local lookups if standalone.
  ''' </summary>
  Public Async Function GetItemsByPupilID(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByPupilIDAsync(PupilID)
      LoadList(ServerReply)
      ' This runs even when the reply failed; LoadLookups runs its fetches only once per instance,
      ' so repeat calls cost nothing after the first.
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByTeacherID(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByTeacherIDAsync(TeacherID)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByBooker(Booker As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByBookerAsync(Booker)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByInterestSource(InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByInterestSourceAsync(InterestSource)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByProspectusItem(ProspectusItem As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByProspectusItemAsync(ProspectusItem)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByAdditionalInformationForm(AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByAdditionalInformationFormAsync(AdditionalInformationForm)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByHireInformationForm(HireInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByHireInformationFormAsync(HireInformationForm)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  ''' <summary>
  ''' Lists applicants matched by a TuitionApplicant key through the list endpoint, unlike GetItem,
  ''' which fetches a single model by ID.
  ''' </summary>
  Public Async Function GetItemsByTuitionApplicant(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByTuitionApplicantAsync(TuitionApplicant)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByLeaveReason(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByLeaveReasonAsync(LeaveReason)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByServiceType(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByServiceTypeAsync(ServiceType)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByDebtorAsync(Debtor)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByInvoiceTransIDAsync(InvoiceTransID)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function

  Public Async Function GetItemsByActivityPlan(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel) = Nothing
    With New TuitionApplicantProxy
      ServerReply = Await .GetTuitionApplicantByActivityPlanAsync(ActivityPlan)
      LoadList(ServerReply)
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookups()
      End If
    End With
    Return ServerReply
  End Function
#End Region

#Region "Update Functions"
  ''' <summary>
  ''' Saves changes in up to three server calls in a fixed order: sync upserts, sync deletes, then a
  ''' full update of every changed model; a failed sync or delete returns at once and skips later
  ''' phases.
  ''' </summary>
  Public Overrides Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    With New TuitionApplicantProxy

      ' Updated Items
      Dim itemList As New List(Of syncTuitionApplicantModel)
      Dim deleteList As New List(Of Guid)

      ' Each changed item is cast to TuitionApplicantViewModel here, so vmList must hold only that
      ' type.
      For Each item As TuitionApplicantViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
        ' Only items whose lookup view model reports ModifyProperties go into the sync upsert
        ' list, carrying every field the sync model holds.
        If item.LKTuitionApplicantViewModel IsNot Nothing AndAlso item.LKTuitionApplicantViewModel.ModifyProperties Then
          Dim synctuitionApplicantModel As New syncTuitionApplicantModel
          With synctuitionApplicantModel
            .TuitionApplicant = item.TuitionApplicant
            .PupilID = item.PupilID
            .Booker = item.Booker
            .ServiceType = item.ServiceType
            .VenueContactID = item.VenueContactID
            .Debtor = item.Debtor
            .InvoiceTransID = item.InvoiceTransID
            .ActivityPlan = item.ActivityPlan
            .ApplicationDateTime = item.ApplicationDateTime
            .ApplicationRef = item.ApplicationRef
            .Status = item.Status
            .InterestSource = item.InterestSource
            .ProspectusItem = item.ProspectusItem
            .Title = item.Title
            .PriceDetail = item.PriceDetail
            .StartDate = item.StartDate
            .HireRequired = item.HireRequired
            .CurrentLevel = item.CurrentLevel
            .AdditionalInformationForm = item.AdditionalInformationForm
            .AdditionalInformationXML = item.AdditionalInformationXML
            .HireInformationForm = item.HireInformationForm
            .HireInformationXML = item.HireInformationXML
            .TeacherID = item.TeacherID
            .FinishDate = item.FinishDate
            .LeaveReason = item.LeaveReason
            .Tags = item.Tags
          End With
          itemList.Add(synctuitionApplicantModel)
        ElseIf item.ItemModelBase.IsDeleted Then
          deleteList.Add(item.TuitionApplicant)
        End If
      Next

      ' Example: item A modified with ModifyProperties, item B deleted with no lookup view model,
      ' item C unchanged; itemList is [A], deleteList is [B's key], and the full update below gets
      ' the models of A and B.
      If itemList.Count > 0 Then
        ServerReply = Await .UpdateTuitionApplicantListToSyncAsync(True, itemList)
        If ServerReply.Success = False Then
          Return ServerReply
        End If
      End If

      ' The delete sync runs only if the upsert sync succeeded or had nothing to send.
      If deleteList.Count > 0 Then
        ServerReply = Await .DeleteTuitionApplicantListToSyncAsync(True, deleteList)
        If ServerReply.Success = False Then
          Return ServerReply
        End If
      End If

      'Updated Items
      Dim modelList = (From item In Me.vmList Where (item.ItemModelBase IsNot Nothing AndAlso item.ItemModelBase.IsAddedOrModifiedOrDeleted) Select CType(item.ItemModelBase, TuitionApplicantModel)).ToList

      ' The full update sends the models themselves, including deleted ones, whatever happened to
      ' them in the sync phases.
      If modelList.Count > 0 Then
        ServerReply = Await .UpdateTuitionApplicantListAsync(modelList)
        If ServerReply.Success Then
          ' After a successful save, each added or modified item gets its lookup row refreshed
          ' from the server so its summary matches what was stored; a failed lookup leaves the old
          ' row.
          For Each item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified = True)
            'Load Tuition Applicant Lookup
            Dim LookupServerReply = Await .TuitionApplicantLookupItemAsync(CType(item, TuitionApplicantViewModel).TuitionApplicant)
            If LookupServerReply.Success Then
              If CType(item, TuitionApplicantViewModel).LKTuitionApplicantViewModel IsNot Nothing Then
                CType(item, TuitionApplicantViewModel).LKTuitionApplicantViewModel.LKTuitionApplicantModel = LookupServerReply.Model
              End If
            End If
          Next
        End If

        ' UpdateProgress goes up whenever a full update was attempted, whether or not it
        ' succeeded.
        If ParentRecordCardViewModel IsNot Nothing Then
          ParentRecordCardViewModel.UpdateProgress += 1
        End If
      End If

    End With
    ' Returns the reply of the last call made; with no changes at all this is the new
    ' ServerReplyContext created at the top.
    Return ServerReply
  End Function
  ''' <summary>
  ''' Loads the six lookup lists for a standalone collection, one after another; always returns
  ''' True, and callers store that in LookupsLoaded.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    ' The flag is set before the first await, so a second call made while this one is still
    ' waiting returns True at once, before the lists are filled.
    If Me.LookupsLoaded = False Then
      ' indacate that it has been called
      Me.LookupsLoaded = True

      ' A dependent collection still marks its lookups as loaded, but fetches nothing, since its
      ' lookup getters read from the parent.
      If Me.IsDependancyViewModel = False Then

        'Load ServiceType Lookup
        Dim ServiceTypeServerReply = Await (New ServiceTypeProxy).ServiceTypeLookupAsync("")

        If ServiceTypeServerReply.Success Then
          Dim ServiceTypeViewModelList As New List(Of LKServiceTypeViewModel)

          For Each itemModel In ServiceTypeServerReply.ModelList
            Dim ServiceTypeViewModel As New LKServiceTypeViewModel
            ServiceTypeViewModel.LKServiceTypeModel = itemModel
            ServiceTypeViewModelList.Add(ServiceTypeViewModel)
          Next

          ServiceTypeLK = ServiceTypeViewModelList
        Else
          ' A failed fetch leaves an empty list rather than Nothing, so the Available* query over
          ' it yields an empty result.
          ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
        RaisePropertyChanged("ServiceType_DisplayName")
        ' NameOf on a member of TuitionApplicantViewModel yields just the member name, and these
        ' notifications are raised on this collection under that name.
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.ServiceType_DisplayName))

        'Load InterestSource Lookup
        Dim InterestSourceServerReply = Await (New InterestSourceProxy).InterestSourceLookupAsync("")

        If InterestSourceServerReply.Success Then
          Dim InterestSourceViewModelList As New List(Of LKInterestSourceViewModel)

          For Each itemModel In InterestSourceServerReply.ModelList
            Dim InterestSourceViewModel As New LKInterestSourceViewModel
            InterestSourceViewModel.LKInterestSourceModel = itemModel
            InterestSourceViewModelList.Add(InterestSourceViewModel)
          Next

          InterestSourceLK = InterestSourceViewModelList
        Else
          InterestSourceLK = New List(Of LKInterestSourceViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableInterestSourceLK))
        RaisePropertyChanged("InterestSource_DisplayName")
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.InterestSource_DisplayName))

        'Load ProspectusItem Lookup
        Dim ProspectusItemServerReply = Await (New ProspectusItemProxy).ProspectusItemLookupAsync("")

        If ProspectusItemServerReply.Success Then
          Dim ProspectusItemViewModelList As New List(Of LKProspectusItemViewModel)

          For Each itemModel In ProspectusItemServerReply.ModelList
            Dim ProspectusItemViewModel As New LKProspectusItemViewModel
            ProspectusItemViewModel.LKProspectusItemModel = itemModel
            ProspectusItemViewModelList.Add(ProspectusItemViewModel)
          Next

          ProspectusItemLK = ProspectusItemViewModelList
        Else
          ProspectusItemLK = New List(Of LKProspectusItemViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableProspectusItemLK))
        RaisePropertyChanged("ProspectusItem_DisplayName")
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.ProspectusItem_DisplayName))

        'Load TortenixForm Lookup
        Dim TortenixFormServerReply = Await (New TortenixFormProxy).TortenixFormLookupAsync("")

        If TortenixFormServerReply.Success Then
          Dim TortenixFormViewModelList As New List(Of LKTortenixFormViewModel)

          For Each itemModel In TortenixFormServerReply.ModelList
            Dim TortenixFormViewModel As New LKTortenixFormViewModel
            TortenixFormViewModel.LKTortenixFormModel = itemModel
            TortenixFormViewModelList.Add(TortenixFormViewModel)
          Next

          TortenixFormLK = TortenixFormViewModelList
        Else
          TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
        RaisePropertyChanged("TortenixForm_DisplayName")
        ' Both form fields on an applicant resolve through TortenixFormLK, so both display names
        ' are refreshed once it loads.
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.AdditionalInformationForm_DisplayName))
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.HireInformationForm_DisplayName))

        'Load Teacher Lookup
        Dim TeacherServerReply = Await (New TeacherProxy).TeacherLookupAsync("")

        If TeacherServerReply.Success Then
          Dim TeacherViewModelList As New List(Of LKTeacherViewModel)

          For Each itemModel In TeacherServerReply.ModelList
            Dim TeacherViewModel As New LKTeacherViewModel
            TeacherViewModel.LKTeacherModel = itemModel
            TeacherViewModelList.Add(TeacherViewModel)
          Next

          TeacherLK = TeacherViewModelList
        Else
          TeacherLK = New List(Of LKTeacherViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableTeacherLK))
        RaisePropertyChanged("Teacher_DisplayName")
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.TeacherID_DisplayName))

        'Load LeaveReason Lookup
        Dim LeaveReasonServerReply = Await (New LeaveReasonProxy).LeaveReasonLookupAsync("")

        If LeaveReasonServerReply.Success Then
          Dim LeaveReasonViewModelList As New List(Of LKLeaveReasonViewModel)

          For Each itemModel In LeaveReasonServerReply.ModelList
            Dim LeaveReasonViewModel As New LKLeaveReasonViewModel
            LeaveReasonViewModel.LKLeaveReasonModel = itemModel
            LeaveReasonViewModelList.Add(LeaveReasonViewModel)
          Next

          LeaveReasonLK = LeaveReasonViewModelList
        Else
          LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableLeaveReasonLK))
        RaisePropertyChanged("LeaveReason_DisplayName")
        RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveReason_DisplayName))
      End If
    End If

    ' Reached by both branches and by the already-loaded case.
    Return True
  End Function
#End Region

  ''' <summary>
  ''' Loads a lookup on demand; for ContactTag it fetches only while ContactTagLK is Nothing, so
  ''' repeat calls do nothing after a success.
  ''' </summary>
  Public Async Function LoadListLookups(ByVal ListLookup As vmTuitionApplicantListLookupEnum) As Task
    Select Case ListLookup
      Case vmTuitionApplicantListLookupEnum.ContactTag
        If ContactTagLK Is Nothing Then
          Dim myLookupServerReply = Await (New ContactTagProxy).ContactTagLookupAsync("")
          ' On failure the error is shown and ContactTagLK stays Nothing, so a later call tries
          ' the fetch again.
          If myLookupServerReply.Success = False Then
            BaseViewModel.DisplayErrorMessage("Error Loading ContactTag Lookup", myLookupServerReply.ErrorContext.ToString)
            Exit Function
          End If

          ' Assigning the new list first means the Add calls below go through the getter to the
          ' list just created.
          ContactTagLK = New List(Of LKContactTagViewModel)

          For Each LKContactTagModel In myLookupServerReply.ModelList
            Dim myLKContactTagViewModel As New LKContactTagViewModel With {.LKContactTagModel = LKContactTagModel}
            ContactTagLK.Add(myLKContactTagViewModel)
          Next

          RaisePropertyChanged(NameOf(ContactTagLK))
        End If
    End Select
  End Function

  ''' <summary>
  ''' Runs a finance command for the current applicant: "Withdrawal" is handled here, and any other
  ''' Param goes to FinanceManager.ProcessCommand; FinanceManager must already have been set by one
  ''' of the load methods.
  ''' </summary>
  Public Async Function ProcessActivityCommandAsync(ByVal Param As String,
                                                    ByVal PupilActivityViewModel As IPupilActivityViewModel,
                                                    ByVal LKServiceTypeModel As LKServiceTypeModel,
                                                    ByVal TuitionDsc As String) As Task(Of Boolean)
    Select Case Param

      ' Withdrawal needs at least one active leave reason; otherwise a message is shown and True
      ' is returned with nothing posted. Billings are then loaded, and the billing whose
      ' TuitionApplicant equals the activity's ActivityEntryID becomes current, or Nothing if none
      ' match.
      Case "Withdrawal"
        ' Display a warning if there are no reasons set up
        If AvailableLeaveReasonLK.Count = 0 Then
          DisplayMessage("Withdrawal", "In order to Withdrawal a person you must first set up at least one Leave Reason")
          Return True
        End If

        'Load Billings
        Await CurrentTuitionApplicantViewModel.LoadLookupTuitionBillingAsync()

        'set the current billing record
        CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel = (From x In CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.vmList
                                                                                                   Where x.TuitionApplicant = PupilActivityViewModel.ActivityEntryID).FirstOrDefault

        Dim CreditAccountServerReply = Await FinanceManager.PrepareForFinancialTransaction(CurrentListViewModel)

        ' If finance preparation fails, True is still returned, so the caller treats the command
        ' as handled.
        If CreditAccountServerReply.Success = False Then Return True


        ' Create a new post Transaction
        Dim PostTransactionViewModel As New PostTransactionViewModel(ParentContainerViewModel,
                                                                     "Withdraw from Tuition",
                                                                     CurrentListViewModel.ActivityDsc,
                                                                     CurrentListViewModel.FirstName,
                                                                     CurrentListViewModel.LastName) With {.LKServiceTypeModel = LKServiceTypeModel,
                                                                                                          .AvailableLeaveReasonLK = AvailableLeaveReasonLK,
                                                                                                          .PupilActivityViewModel = CurrentListViewModel,
                                                                                                          .LeaveReasonLK = AvailableLeaveReasonLK(0)}

        ' The invoice is attached only when a billing was matched and it has an invoice
        ' collection; otherwise the post transaction goes ahead without one.
        If CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
          PostTransactionViewModel.DLInvoiceViewModel = CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel
        End If

        ' SourceID comes from the matched billing, so this line needs the earlier billing match to
        ' have found a record.
        PostTransactionViewModel.SourceID = CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.TuitionBilling
        PostTransactionViewModel.SourceType = TortenixEnums.SourceTypeEnum.TuitionCharge

        ' The prepared post transaction, with the first active leave reason preselected, is handed
        ' to the finance manager.
        Await FinanceManager.PrepareWithdrawalDelegateAsync(PostTransactionViewModel)

        Return True

      ' This branch does not load billings; it reads the billing collection's current item, which
      ' must already be set.
      Case Else
        Dim DebtorName As String = String.Empty
        ' Individuals are named as title, first name and last name joined by single spaces, e.g.
        ' "Mr", "Sam", "Lee" gives "Mr Sam Lee"; other debtors use the contact name.
        If CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.Debtor_Individual Then
          DebtorName = CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.Debtor_Title & " " &
                       CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.Debtor_FirstName & " " &
                       CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.Debtor_LastName
        Else
          DebtorName = CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.Debtor_ContactName
        End If
        ' The result of the finance manager's command is returned as is.
        Return Await FinanceManager.ProcessCommand(Param,
                                                   ParentRecordCardViewModel,
                                                   CurrentListViewModel,
                                                   CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection,
                                                   "Tuition",
                                                   TuitionDsc,
                                                   DebtorName,
                                                   CurrentTuitionApplicantViewModel.TuitionBillingViewModelCollection.CurrentListViewModel.Debtor_Email,
                                                   LKServiceTypeModel)

    End Select
  End Function

#Region "Activty Specific Members"
  ''' <summary>
  ''' Loads one applicant as a lookup row, then fetches its full record through GetItem and loads
  ''' the leave reasons needed for withdrawal; FinanceManager is stored first for the later command
  ''' calls.
  ''' </summary>
  Public Async Function LoadMembersLookupByIDAsync(TuitionApplicant As Guid,
                                                   FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
    ' Load The Members by Tuition
    Me.FinanceManager = FinanceManager

    With New TuitionApplicantProxy
      Dim ServerReply = Await .TuitionApplicantLookupItemAsync(TuitionApplicant)

      ' The list is replaced before the reply is checked, so a failed lookup still leaves an empty
      ' collection.
      vmList = New ObservableCollection(Of IPupilActivityViewModel)

      If ServerReply.Success Then
        Dim LKModelList As LKTuitionApplicantModel = ServerReply.Model

        ' The view model is built from the lookup model only; its full model comes from the
        ' GetItem call on the next line.
        Dim vmTuitionApplicant = New TuitionApplicantViewModel(Me, True) With {.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModelList}}
        Dim ServerGetReply = Await vmTuitionApplicant.GetItem(0)

        ' A failed item fetch shows an error and returns its reply, leaving leave reasons unloaded
        ' and selection untouched.
        If ServerGetReply.Success = False Then
          BaseViewModel.DisplayErrorMessage("Error Loading Member", ServerGetReply.ErrorContext.ToString)
          Return ServerGetReply
        End If

        'Load Leave Reasons
        With New LeaveReasonProxy
          ' Leave reasons are fetched here directly, not through LoadLookups, so withdrawal has
          ' reasons even when the collection is dependent.
          Dim ServerReplyList = Await .LeaveReasonLookupAsync("")
          If ServerReplyList.Success = False Then
            BaseViewModel.DisplayErrorMessage("Error Loading Leave Reason Lookup", ServerReplyList.ErrorContext.ToString)
            Return ServerReplyList.ToServerReplyContext
          End If

          ' The list is built and then filled through the property getter.
          LeaveReasonLK = New List(Of LKLeaveReasonViewModel)

          For Each LKModel In ServerReplyList.ModelList
            Dim vmLeaveReason = New LKLeaveReasonViewModel With {.LKLeaveReasonModel = LKModel}
            LeaveReasonLK.Add(vmLeaveReason)
          Next

          ' Only the filtered list is announced; the notification and the selection reset happen
          ' only on this success path.
          RaisePropertyChanged(NameOf(vmFilteredList))

          SetSelected(-1)
        End With
      End If

      ' Returns the lookup reply, not the item or leave reason replies, once all three have
      ' succeeded.
      Return ServerReply
    End With
  End Function

  ''' <summary>
  ''' Loads every applicant on an activity plan as lookup rows only; no full models are fetched, so
  ''' these items have no ItemModelBase and UpdateListAsync skips them.
  ''' </summary>
  Public Async Function LoadMembersLookupByActivityPlanAsync(ActivityPlan As Guid,
                                                            FinanceManager As FinanceManager,
                                                            AcademicYear As Guid) As Task(Of ServerReplyContext)
    ' Load The Members by Tuition
    Me.FinanceManager = FinanceManager

    With New TuitionApplicantProxy
      Dim ServerReplyList = Await .TuitionApplicantLookupByActivityPlanAsync(ActivityPlan)
      ' The list is replaced before the reply is checked, so a failed query leaves an empty list.
      vmList = New ObservableCollection(Of IPupilActivityViewModel)

      If ServerReplyList.Success Then
        For Each LKModel In ServerReplyList.ModelList
          Dim vmTuitionApplicant = New TuitionApplicantViewModel(Me, True)
          vmTuitionApplicant.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}
        Next
      End If

      ' Notification and the selection reset run whether or not the query succeeded, unlike
      ' LoadList, which resets selection only when items exist.
      RaisePropertyChanged(NameOf(vmFilteredList))

      SetSelected(-1)

      Return ServerReplyList
    End With
  End Function

  ''' <summary>
  ''' Same lookup-row load as the activity plan version, keyed by pupil, but it calls LoadLookups
  ''' first so a standalone collection has its lookup lists.
  ''' </summary>
  Public Async Function LoadMembersByPupilAsync(PupilID As Guid,
                                                FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
    ' Load The Members by Tuition
    Me.FinanceManager = FinanceManager

    ' After the first call on an instance this returns at once because of the LookupsLoaded flag.
    Await LoadLookups()

    With New TuitionApplicantProxy
      Dim ServerReplyList = Await .TuitionApplicantLookupByPupilIDAsync(PupilID)
      vmList = New ObservableCollection(Of IPupilActivityViewModel)

      If ServerReplyList.Success Then
        For Each LKModel In ServerReplyList.ModelList
          Dim vmTuitionApplicant = New TuitionApplicantViewModel(Me, True)
          vmTuitionApplicant.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}
        Next
      End If

      RaisePropertyChanged(NameOf(vmFilteredList))

      SetSelected(-1)

      Return ServerReplyList
    End With
  End Function

  ''' <summary>
  ''' Same lookup-row load keyed by debtor; lookups are not loaded here, so a standalone collection
  ''' needs LoadLookups called separately before its lookup lists are used.
  ''' </summary>
  Public Async Function LoadApplicantsByDebtorAsync(Debtor As Guid,
                                                   FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
    ' Load The Members by Tuition
    Me.FinanceManager = FinanceManager

    With New TuitionApplicantProxy
      Dim ServerReplyList = Await .TuitionApplicantLookupByDebtorAsync(Debtor)
      vmList = New ObservableCollection(Of IPupilActivityViewModel)

      If ServerReplyList.Success Then
        For Each LKModel In ServerReplyList.ModelList
          Dim vmTuitionApplicant = New TuitionApplicantViewModel(Me, True)
          vmTuitionApplicant.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}
        Next
      End If

      RaisePropertyChanged(NameOf(vmFilteredList))

      SetSelected(-1)

      Return ServerReplyList
    End With
  End Function



#End Region
#End Region

End Class
