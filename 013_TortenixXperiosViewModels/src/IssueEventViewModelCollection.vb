Option Explicit On
Option Infer On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Collection of issue event view models. OperationMode decides whether private events are hidden
''' and, through UseMaster, which proxy access every load and update in this class uses.
''' </summary>
Public Class IssueEventViewModelCollection
  Inherits ListBaseViewModelCollection(Of IssueEventViewModel)

  'NB This class exists because it is possible to see an issue without being a "team member"
  'So issue data can be loaded, issue events can be loaded but the rights to access comments and attachments may not.
  'so the operation mode determines how these are accessed.
  'AssistanceOperationModeEnum.AssistanceProvided -> use team member proxy - uses XperiosViewModel.ContextIssueTeamMemberID = IssueTeamMemberID in Schoole
  'AssistanceOperationModeEnum.AssistanceRequired -> use user only proxy - uses XperiosViewModel.ContextIssueID = IssueID in Schoole
  Private _OperationMode As TortenixEnums.AssistanceOperationModeEnum

#Region "Constructor"
  ''' <summary>
  ''' This constructor never sets OperationMode, so it keeps the enum's default value and
  ''' UseMaster is left as the base class sets it. Use the other constructor when filtering and
  ''' proxy choice depend on the mode.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel,
                 Optional IsDependancyViewModel As Boolean = True)

    MyBase.New()

    'because these assistance view models are parently external to the main data then we never have access to the "linked data"
    'meaning setting complex view model to false is necessary as we do not have access to send the master user message in
    'any case even the master user would not add any messages as part of the linked data, handy to know.

    Me.SetRootViewModel(RootViewModel)

    Me.ParentViewModel = ParentViewModel

    Me.IsDependancyViewModel = IsDependancyViewModel

    'Default on the list view to avoid different concurrent calls to do this
    'this overrides the setting in the factory that is used to create view model collections.
    'Since we cannot be sure of the context, the use of the master is not required
    Me.ComplexViewModel = False

    Call Me.InitialiseViewModel()


  End Sub

#End Region

#Region "View Props"

#Region "Collection View"

  ''' <summary>
  ''' Each column label uses the user's own label first and falls back to the language string with
  ''' the given default text.
  ''' </summary>
  Public ReadOnly Property EventType_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("EventType", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("EventType", "Event Type")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property IssueEventDateTime_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("IssueEventDateTime", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("IssueEventDateTime", "Issue Event Date Time")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property IssueEventDetail_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("IssueEventDetail", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("IssueEventDetail", "Issue Event Detail")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property IssueEventID_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("IssueEventID", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("IssueEventID", "Issue Event ID")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property IssueID_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("IssueID", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property RaisedByName_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("RaisedByName", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property RaisedByZendevioID_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("RaisedByZendevioID", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property Sentiment_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("Sentiment", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("Sentiment", "Sentiment")
      End If
      Return LabelReturn
    End Get
  End Property

  Public ReadOnly Property Vote_ColLabel As String
    Get
      Dim LabelReturn As String = ""
      If UserGetLabelDsc("Vote", LabelReturn) = False Then
        LabelReturn = XperiosLanguage.GetLanguageString("Vote", "Vote")
      End If
      Return LabelReturn
    End Get
  End Property

#End Region

#End Region 'View Props

  ''' <summary>
  ''' This adds at most one stage however many items changed. For example, three modified events
  ''' give +1 and none give 0. It does nothing without a root view model.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel Is Nothing Then Return

    If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                    x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
      Me.RootViewModel.UpdateStages += 1
    End If

  End Sub

#Region "Properties"

  Protected Friend Property OperationMode As TortenixEnums.AssistanceOperationModeEnum
    Get
      Return _OperationMode
    End Get
    Set(value As TortenixEnums.AssistanceOperationModeEnum)
      _OperationMode = value
    End Set
  End Property

#End Region

#Region "Attachment View"

  ''' <summary>
  ''' This is True only when the current event has an attachment collection with at least one
  ''' filtered attachment.
  ''' </summary>
  Public ReadOnly Property AttachmentViewVisible As Boolean
    Get
      If Me.CurrentListViewModel IsNot Nothing AndAlso
      Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection IsNot Nothing Then

        If Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.VmFilteredList IsNot Nothing AndAlso
          Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.VmFilteredList.Count <> 0 Then
          Return True
        Else
          Return False
        End If
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' The expand button hides when the level is exactly 3. Because ExpandArea adds one per click,
  ''' the level runs from 0 to 3 through the commands.
  ''' </summary>
  Public ReadOnly Property ExpandAttachmentVisible As Boolean
    Get
      If Me.ExpandAttachmentAreaBy = 3 Then Return False
      Return True
    End Get
  End Property

  Public ReadOnly Property CollapseAttachmentVisible As Boolean
    Get
      If Me.ExpandAttachmentAreaBy = 0 Then Return False
      Return True
    End Get
  End Property

  Private m_ExpandAttachmentAreaBy As Integer
  Public Property ExpandAttachmentAreaBy As Integer
    Get
      Return m_ExpandAttachmentAreaBy
    End Get
    Set(value As Integer)
      ' The two visibility properties read this value, so they are raised with it. The height
      ' changes only when the level changes. Level 0 gives 400, and levels 1 to 3 all give 1000.
      If Me.ChangePropertyValue(m_ExpandAttachmentAreaBy, value, "") Then
        Me.RaisePropertyChanged(NameOf(ExpandAttachmentAreaBy))
        Me.RaisePropertyChanged(NameOf(ExpandAttachmentVisible))
        Me.RaisePropertyChanged(NameOf(CollapseAttachmentVisible))
        If value = 0 Then
          Me.ExpandAttachmentMaxHeight = 400
        Else
          Me.ExpandAttachmentMaxHeight = 1000
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' The starting value of 400 matches the level 0 height set by the setter.
  ''' </summary>
  Private m_ExpandAttachmentMaxHeight As Double = 400
  Public Property ExpandAttachmentMaxHeight As Double
    Get
      Return m_ExpandAttachmentMaxHeight
    End Get
    Set(value As Double)
      If Me.ChangePropertyValue(m_ExpandAttachmentMaxHeight, value, "") Then
        Me.RaisePropertyChanged(NameOf(ExpandAttachmentMaxHeight))
      End If
    End Set
  End Property

  ''' <summary>
  ''' With no current event or no attachment collection, both navigation buttons are hidden.
  ''' </summary>
  Public ReadOnly Property PreviousAttachmentVisible As Boolean
    Get
      If Me.CurrentListViewModel IsNot Nothing AndAlso
      Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection IsNot Nothing Then
        Return Not Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.OnFirstAttachment
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property NextAttachmentVisible As Boolean
    Get
      If Me.CurrentListViewModel IsNot Nothing AndAlso
      Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection IsNot Nothing Then
        Return Not Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.OnLastAttachment
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property Previous_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("Previous_ToolTip", "Previous")
    End Get
  End Property

  Public ReadOnly Property Next_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("Next_ToolTip", "Next")
    End Get
  End Property

  Public ReadOnly Property Expand_ToolTip As String
    Get
      ' The Expand and Collapse tooltips are fixed English text and are not passed through
      ' XperiosLanguage.
      Return "Expand"
    End Get
  End Property

  Public ReadOnly Property Collapse_ToolTip As String
    Get
      Return "Collapse"
    End Get
  End Property

  Public ReadOnly Property OpenAttachment_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("OpenEventAttachment_ToolTip", "Open Attachment")
    End Get
  End Property

  Public ReadOnly Property SaveAttachment_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("SaveAttachment_ToolTip", "Save Attachment")
    End Get
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Newest events come first. In AssistanceRequired mode, events of type "P" are left out as
  ''' well as deleted ones. Deleted items stay in VmList until UpdateListAsync removes them.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IssueEventViewModel)
    If Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired Then
      Return Me.VmList.
          Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted AndAlso
                x.EventType <> "P"). 'Private Event only for an AssistanceProvided operation.
          OrderByDescending(Function(x) x.IssueEventDateTime)
    Else
      Return Me.VmList.
          Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted).
          OrderByDescending(Function(x) x.IssueEventDateTime)

    End If
  End Function

#End Region

#Region "Constructors"

  Public Sub New(OperationMode As TortenixEnums.AssistanceOperationModeEnum,
                 RootViewModel As IUpdateableViewModel, IssueViewModel As IssueViewModel)

    MyBase.New()

    Me.SetRootViewModel(RootViewModel)

    Me.ParentViewModel = IssueViewModel
    ' OperationMode is assigned before UseMaster because UseMaster is derived from it.
    Me.OperationMode = OperationMode

    'because these assistance view models are parently external to the main data then we never have access to the "linked data"
    'meaning setting complex view model to false is necessary as we do not have access to send the master user message in
    'any case even the master user would not add any messages as part of the linked data, handy to know.
    'Every time an event view model is created it creates a parity with the linked event view model
    '1 - 1 in all cases.
    Me.ComplexViewModel = False

    ' Every IssueEventProxy in this class is built with this flag, so it must be set before any
    ' load or update. It is True only in AssistanceRequired mode.
    Me.UseMaster = Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired

  End Sub
#End Region

#Region "Load methods"
  ''' <summary>
  ''' A failed lookup returns the error without a view model. On success the new view model also
  ''' becomes the current list item.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of IssueEventViewModel))

    Dim ServerReply As New ServerObjectReplyContext(Of IssueEventViewModel)

    Using DataProxy As IssueEventProxy = New IssueEventProxy(Me.UseMaster, False)

      Dim DataServerReply As ServerLKModelReplyContext(Of LKIssueEventModel) =
            Await DataProxy.IssueEventLookupItemAsync(ID)

      If Not DataServerReply.Success Then
        ServerReply.SetError(DataServerReply.ErrorContext, "")
        Return ServerReply
      End If
      Dim IssueEventViewModel As New IssueEventViewModel(Me, True, Nothing,
                                                         New LKIssueEventViewModel With
                                                           {.LKIssueEventModel = DataServerReply.Model}, False)
      Await IssueEventViewModel.InitialiseDataloadAsync()

      ServerReply.ReplyObject = IssueEventViewModel

      Await Me.SetCurrentListItemAsync(IssueEventViewModel)
    End Using

    Return ServerReply

  End Function

  ''' <summary>
  ''' The list is cleared before the server call, so with ClearList True a failed call leaves the
  ''' list empty. RefreshCollectionList runs only on success.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      Me.VmList.Clear()
    End If

    Using Proxy As IssueEventProxy = New IssueEventProxy(Me.UseMaster, False)

      Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueEventModel) =
              Await Proxy.IssueEventLookupAsync(Predicate)

      If Not ServerReply.Success Then
        Return ServerReply.ToServerReplyContext
      End If

      For Each LKIssueEventModel As LKIssueEventModel In ServerReply.ModelList

        Await New IssueEventViewModel(Me, True, Nothing,
                                      New LKIssueEventViewModel With
                                        {.LKIssueEventModel = LKIssueEventModel}, False).InitialiseDataloadAsync
      Next

    End Using

    Me.RefreshCollectionList(SetCurrentRecordEnum.ClearCurrentList)

    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Unlike GetLookupListAsync, this does not call RefreshCollectionList after loading.
  ''' </summary>
  Public Async Function GetLookupByIssueIDAsync(IssueID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      Me.VmList.Clear()
    End If

    Using Proxy As IssueEventProxy = New IssueEventProxy(Me.UseMaster, False)

      Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueEventModel) =
              Await Proxy.IssueEventLookupByIssueIDAsync(IssueID)

      If Not ServerReply.Success Then
        Return ServerReply.ToServerReplyContext
      End If

      For Each LKIssueEventModel As LKIssueEventModel In ServerReply.ModelList

        ' When appending, events already present by IssueEventID are skipped, so repeated loads
        ' for the same issue do not duplicate. With ClearList True the list is already empty and
        ' no check is needed.
        If Not ClearList AndAlso
          Me.VmList.Any(Function(x) x.IssueEventID = LKIssueEventModel.IssueEventID) Then
          Continue For
        End If

        Await New IssueEventViewModel(Me, True, Nothing,
                                      New LKIssueEventViewModel With
                                        {.LKIssueEventModel = LKIssueEventModel}, False).InitialiseDataloadAsync
      Next

    End Using

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' The existing list is cleared only after a successful reply with a model. A failure or a
  ''' missing model leaves the current list untouched.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    Dim Proxy = New IssueEventProxy(Me.UseMaster, False)
    Dim ServerReply As ServerModelReplyContext(Of IssueEventModel) = Await Proxy.GetIssueEventModelAsync(ID)

    If Not ServerReply.Success Then Return ServerReply

    If ServerReply.Model Is Nothing Then Return ServerReply

    Me.VmList.Clear()

    Await New IssueEventViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

    ' Dependency view models do not load lookups here.
    If Not Me.IsDependancyViewModel Then

      Me.LookupsLoaded = Await Me.LoadLookupsAsync

    End If

    Me.RaisePropertyChanged(NameOf(VmList))
    Me.RaisePropertyChanged(NameOf(VmFilteredList))

    Return ServerReply

  End Function

  ''' <summary>
  ''' Offset 0 replaces the list and later pages append. For example, Offset 0 Take 50 reloads the
  ''' first page, and Offset 50 Take 50 adds the next 50.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using Proxy As IssueEventProxy = New IssueEventProxy(Me.UseMaster, False)

      Dim ServerReply As ServerModelListReplyContext(Of IssueEventModel) =
              Await Proxy.GetIssueEventModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      Await Me.LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext

    End Using

  End Function

  ''' <summary>
  '''Must provide IssueID to be clear on the context being worked with.
  '''Everything else can be derived.
  ''' </summary>
  ''' <param name="IssueID"></param>
  ''' <param name="ClearList"></param>
  ''' <returns></returns>
  Public Overloads Async Function GetItemsByIssueIDAsync(IssueID As Guid,
                                              Optional ClearList As Boolean = False) _
                                              As Task(Of ServerModelListReplyContext(Of IssueEventModel))

    ' ClearList defaults to False here, and LoadListAsync appends without checking for
    ' duplicates.
    Dim Proxy = New IssueEventProxy(Me.UseMaster, False)
    Dim Models = Await Proxy.GetIssueEventModelListByIssueIDAsync(IssueID)

    Await Me.LoadListAsync(Models, ClearList)

    If Not Me.IsDependancyViewModel Then

      Me.LookupsLoaded = Await Me.LoadLookupsAsync

    End If

    Return Models

  End Function

  ''' <summary>
  ''' A failed reply changes nothing: the list is not cleared and no change notification is
  ''' raised.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of IssueEventModel), Optional ClearList As Boolean = True) As Task

    If ServerReply.Success Then

      If ClearList Then
        Me.VmList.Clear()
      End If

      For Each ModelItem As IssueEventModel In ServerReply.ModelList
        Await New IssueEventViewModel(Me, True, ModelItem, Nothing, False).InitialiseDataloadAsync

      Next

      Me.RaisePropertyChanged(NameOf(VmList))
      Me.RaisePropertyChanged(NameOf(VmFilteredList))

    End If

  End Function

  ''' <summary>
  ''' Events are matched by IssueEventID. An existing view model gets its ItemModel replaced
  ''' rather than being recreated, so anything bound to it keeps working. Events absent from
  ''' ItemList are never removed here.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of IssueEventModel)) As Task

    For Each IssueEventModel As IssueEventModel In ItemList

      'want to reload the model, in case it has been changed/updated/deleted elsewhere
      'that we are not aware of but need to check what has happened

      'See if this already exists, if it does then update if it doesn't then add
      'this is only used if we are using dependant vms.
      Dim IssueEventViewModel As IssueEventViewModel =
          Me.VmList.Where(Function(x) x.IssueEventID = IssueEventModel.IssueEventID).FirstOrDefault
      If IssueEventViewModel Is Nothing Then
        IssueEventViewModel = New IssueEventViewModel(Me, True, IssueEventModel, Nothing, False)
      Else
        IssueEventViewModel.ItemModel = IssueEventModel ' this will force parent view model changes to be reflected in this dependant view model
      End If
      ' New and existing view models are both re-initialised and have their linked tables
      ' reloaded.
      Await IssueEventViewModel.InitialiseDataloadAsync()
      Await IssueEventViewModel.GetLinkedTablesAsync()

    Next

  End Function

#End Region

#Region "Update List"

  ''' <summary>
  ''' Steps run in this order: process user code for every item, before-update code, one batched
  ''' server update, lookup refresh, sync of lookup updates and deletes, after-update code,
  ''' after-process code, then accepting changes. Any failed reply returns at once, so
  ''' AcceptAllChanges never runs and every item keeps its pending state for a retry.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum =
                                        CType(7, ObjectStateActionEnum)) _
                                  As Task(Of ServerReplyContext)

    Dim ServerReply As New ServerReplyContext

    'This is copied from the Issue Update

    Dim Proxy As New IssueEventProxy(Me.UseMaster, False)
    Dim UpdateLKList As New List(Of IssueEventModel)
    Dim DeleteLKList As New List(Of Guid)
    Dim LKIssueEventModel As IssueEventModel

    '##################################################################################################
    '######################################## PROCESS PROCESS CODE ####################################
    '##################################################################################################
#Region "Before Update User Code"
    For Each IssueEventViewModel In Me.VmList
      ServerReply = Await IssueEventViewModel.BeforeUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        Return ServerReply

      End If

    Next
#End Region

    For Each IssueEventViewModel As IssueEventViewModel In
      Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                    x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

      ServerReply = Await IssueEventViewModel.BeforeUpdateUserCodeAsync
      If Not ServerReply.Success Then
        Return ServerReply

      End If
    Next

    '#################################################################################################
    'update the models
    Dim UpdateModels As List(Of IssueEventModel) =
      (From IssueEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                               x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                       Select IssueEventViewModel.ItemModel).ToList


    ' When no item needs updating, the server calls, sync, after-update code and the progress
    ' increment are all skipped. The process user code before and after still runs for every
    ' item.
    If UpdateModels.Count > 0 Then
      'if update fails then...
      ServerReply = Await Proxy.UpdateIssueEventModelListAsync(UpdateModels)

      If Not ServerReply.Success Then
        Return ServerReply

      End If

      '###############################################################################
      'refresh the lk models of the added or modified events
      If ServerReply.Success Then

        ' This selects by WasAddedOrModified, the state after the server update, not
        ' IsUpdateRequired. A failed or empty lookup reply leaves that item's lookup model
        ' unchanged and does not stop the update.
        For Each IssueEventViewModel As IssueEventViewModel In
            Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                        x.ItemModelBase.WasAddedOrModified)

          Dim LKServerReply As ServerLKModelReplyContext(Of LKIssueEventModel) =
                Await Proxy.IssueEventLookupItemAsync(IssueEventViewModel.IssueEventID)

          If LKServerReply.Success AndAlso
             IssueEventViewModel.LKIssueEventViewModel IsNot Nothing AndAlso
             LKServerReply.Model IsNot Nothing Then
            IssueEventViewModel.LKIssueEventViewModel.LKIssueEventModel = LKServerReply.Model
          End If

        Next

      Else
        Return ServerReply

      End If

      ' Update LKModels
      For Each IssueEventViewModel As IssueEventViewModel In
          Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                      x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Only items with a lookup view model that allows ModifyProperties are synced. Other
        ' items go into neither the update list nor the delete list.
        If IssueEventViewModel.LKIssueEventViewModel IsNot Nothing AndAlso ' Database link
           IssueEventViewModel.LKIssueEventViewModel.ModifyProperties Then 'make sure data can be updated

          ' ItemModel still carries its pending state here because AcceptAllChanges has not run
          ' yet.
          If IssueEventViewModel.ItemModel.IsAddedOrModified Then

            ' Nine fields are copied by hand. A field added to the event reaches the sync call
            ' only if it is also copied here.
            LKIssueEventModel = New IssueEventModel

            With IssueEventViewModel
              LKIssueEventModel.IssueEventID = .IssueEventID
              LKIssueEventModel.IssueID = .IssueID
              LKIssueEventModel.RaisedByZendevioID = .RaisedByZendevioID
              LKIssueEventModel.RaisedByName = .RaisedByName
              LKIssueEventModel.IssueEventDetail = .IssueEventDetail
              LKIssueEventModel.IssueEventDateTime = .IssueEventDateTime
              LKIssueEventModel.EventType = .EventType
              LKIssueEventModel.Sentiment = .Sentiment
              LKIssueEventModel.Vote = .Vote

            End With

            UpdateLKList.Add(LKIssueEventModel)


          ElseIf IssueEventViewModel.ItemModelBase.IsDeleted Then
            DeleteLKList.Add(IssueEventViewModel.IssueEventID)

          Else
            'Not added, modified or deleted, Nothing further to do here

          End If

        End If

      Next
      '############################################################################

      If UpdateLKList.Count > 0 Then
        'this should only update the base model from the lookup information where appropriate
        ServerReply = Await Proxy.UpdateIssueEventListToSyncAsync(True, UpdateLKList)

        If Not ServerReply.Success Then
          Return ServerReply

        End If

      End If
      '##########################################################################

      If DeleteLKList.Count > 0 Then
        'This should only delete the lookup information , delete base model comes after the user after code has run
        ServerReply = Await Proxy.DeleteIssueEventListToSyncAsync(True, DeleteLKList)

        If Not ServerReply.Success Then
          Return ServerReply

        End If

      End If

      '####################################################################
#Region "After Update User Code"
      For Each IssueEventViewModel In
         Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                     x.ItemModelBase.WasAddedOrModifiedOrDeleted)

        ServerReply = Await IssueEventViewModel.AfterUpdateUserCodeAsync

        If Not ServerReply.Success Then
          Return ServerReply
        End If

      Next

      If Me.RootViewModel IsNot Nothing Then
        ' Progress rises by one per list update, not per item.
        Me.RootViewModel.UpdateProgress += 1
      End If
#End Region

    End If

    ' On a failed reply the failing item has Modified cleared before returning. Items after it
    ' do not run their after-process code.
    For Each IssueEventViewModel As IssueEventViewModel In
              Me.VmList
      ServerReply = Await IssueEventViewModel.AfterUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        IssueEventViewModel.Modified = False
        Return ServerReply
      End If

    Next

    ' ToList takes a snapshot because the loop removes items from VmList. Deleted events leave
    ' the list only here, after every server step has succeeded.
    For Each m_IssueEventViewModel As IssueEventViewModel In
              Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                          x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      m_IssueEventViewModel.ItemModel.AcceptAllChanges()
      If m_IssueEventViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(m_IssueEventViewModel)
      End If
    Next

    ' This returns the last reply assigned. With an empty VmList it is the reply created at the
    ' start of the method.
    Return ServerReply

  End Function

#End Region

#Region "Load Methods"
  ''' <summary>
  ''' This collection has no lookups to load, so it always reports True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    Return Await Task.FromResult(True)

  End Function

#End Region

#Region "Commands"

  ''' <summary>
  ''' On each selection change, expansion returns to level 0 (max height 400). Attachments are
  ''' loaded with the current operation mode before the base handler runs.
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(Value As IssueEventViewModel) As Task(Of Boolean)

    ' This section handles the activities required by a collection view model
    ' when a child viewmodel is selected, the rule of thumb is:
    '   if a child view needs to look up data in Me.Rootviewmodel then load the child list in Me.RootViewModel.ChildDependantListAsync
    '   if the data can be sourced from Me.ParentViewModel then load it here.

    If Me.CurrentListViewModel IsNot Nothing Then

      Me.ExpandAttachmentAreaBy = 0

      Await Me.CurrentListViewModel.LoadAttachmentsAsync(Me.OperationMode)

      ' AttachmentViewVisible depends on the attachments just loaded, so it is raised
      ' afterwards.
      Me.RaisePropertyChanged(NameOf(AttachmentViewVisible))

    End If

    Return Await MyBase.CurrentListViewModelChangedAsync(Value)

  End Function

  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

    ' An unrecognised command does nothing and still returns a success reply.
    Select Case CStr(Param)
      Case "ExpandArea"
        Me.ExpandAttachmentAreaBy += 1
      Case "CollapseArea"
        Me.ExpandAttachmentAreaBy = 0

      ' Open and save use the current event, its attachment collection and that collection's
      ' current attachment directly. They must only be raised while an attachment is selected.
      Case "SaveAttachment"
        Await Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.
            CurrentListViewModel.SaveAttachmentAsync
        Return New CommandReplyContext(True)

      Case "OpenAttachment"
        Await Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.
            CurrentListViewModel.OpenAttachmentAsync
        Return New CommandReplyContext(True)

      Case "NextAttachment"
        ' Moving changes OnFirstAttachment and OnLastAttachment, so both navigation visibilities
        ' are raised again.
        Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.NextAttachment()
        Me.RaisePropertyChanged(NameOf(PreviousAttachmentVisible))
        Me.RaisePropertyChanged(NameOf(NextAttachmentVisible))

      Case "PreviousAttachment"
        Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.PreviousAttachment()
        Me.RaisePropertyChanged(NameOf(PreviousAttachmentVisible))
        Me.RaisePropertyChanged(NameOf(NextAttachmentVisible))

    End Select

    Return New CommandReplyContext(True)

  End Function

#End Region

End Class
