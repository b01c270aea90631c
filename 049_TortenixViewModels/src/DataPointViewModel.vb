' Presents one DataPoint record (description, campaign, award and a repeat flag) for binding, plus
' its list of child DataPointEvent view models and a lookup list of campaigns. Each field getter
' reads the loaded ItemModel first and falls back to the lightweight LK lookup model when only a
' lookup row is loaded. Each setter writes through ChangePropertyValue and PropertyModified so the
' base class tracks edits. GetItem loads lookups, fetches the record through DataPointProxy and
' then fills the child list. Save sends the record, then pushes a sync copy and refreshes the
' shared lookup list and the child lookups.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class DataPointViewModel
  Inherits RecordCardBaseViewModel(Of DataPointModel)


  ''' <summary>
  ''' Builds the child event collection and subscribes the base LinkedTable_CollectionChanged
  ''' handler to its list, so adding or removing events reaches the parent; ClearDependencyLists and
  ''' SetLookupValues use this collection without a null check, so this must run before them.
  ''' </summary>
  Public Overrides Sub DefineDependantViewModels()
    DataPointEventViewModelCollection = New DataPointEventViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
    AddHandler DataPointEventViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

  End Sub

#Region "Property Models"

  '***********************************************************
  ' IField Properties from tbldatapoint
  '***********************************************************

  ''' <summary>The DataPoint field</summary>     
  <VSEditor("tblDataPoint", "DataPoint")>
  Public Property DataPoint As Guid
    Get
      ' Getter order is design mode, then the full ItemModel, then the LK lookup row (whose key
      ' column is "ID"), then the type default.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.DataPoint
      If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Guid)("ID")
      ' Return Nothing in a Guid property yields the default Guid value, not a null reference.
      Return Nothing
    End Get
    Set(value As Guid)
      ' The previous value is captured before ChangePropertyValue overwrites the model field, so
      ' PropertyModified receives the old value; the setter reads ItemModel directly and so needs
      ' a loaded record.
      Dim CurrentValue As Guid
      CurrentValue = ItemModel.DataPoint
      If ChangePropertyValue(ItemModel.DataPoint, value, "DataPoint") Then
        RaisePropertyChanged("DataPoint")
      End If
      ' Called whether or not the value changed; only the change notification on the line above
      ' depends on ChangePropertyValue reporting a difference.
      PropertyModified("DataPoint", CurrentValue, True)
    End Set
  End Property

  Public ReadOnly Property DataPoint_Label As String
    Get
      Dim sCustLabel As String = ""
      ' UserGetLabelDsc fills sCustLabel ByRef and returns True when a user-defined label exists;
      ' otherwise the text lookup is used, with "Data Point" as its default.
      If UserGetLabelDsc("DataPoint", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("DataPoint", "Data Point")
      End If
    End Get
  End Property

  Public ReadOnly Property DataPoint_Visible As Boolean
    Get
      ' A user visibility rule wins when it returns IsFalse or IsTrue; any other result falls
      ' through to the view-mode rule below.
      Select Case UserCodeCheckVisibility("DataPoint")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look : Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  Public ReadOnly Property DataPoint_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("DataPoint")
      ' An empty user tooltip is replaced by the fixed "Enter <field>" text.
      If ToolTip = "" Then ToolTip = "Enter DataPoint"
      Return ToolTip
    End Get
  End Property

  ''' <summary>The DataPointDsc field</summary>
  <VSEditor("tblDataPoint", "DataPointDsc", MaxLength:=100)>
  Public Property DataPointDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DataPointDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.DataPointDsc
      If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of String)("DataPointDsc")
      Return Nothing
    End Get
    Set(value As String)
      Dim CurrentValue As String
      ' A Nothing assignment is ignored entirely, so the description can be emptied only by
      ' assigning "" and never set to Nothing through this property.
      If value Is Nothing Then Exit Property
      CurrentValue = ItemModel.DataPointDsc
      If ChangePropertyValue(ItemModel.DataPointDsc, value, "DataPointDsc") Then
        RaisePropertyChanged("DataPointDsc")

      End If
      PropertyModified("DataPointDsc", CurrentValue, True)
    End Set
  End Property

  Public ReadOnly Property DataPointDsc_Label As String
    Get
      Dim sCustLabel As String = ""
      If UserGetLabelDsc("DataPointDsc", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("DataPointDsc", "Data Point")
      End If
    End Get
  End Property

  Public ReadOnly Property DataPointDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DataPointDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look
          ' In Look mode an empty description hides the field; both Nothing and "" compare equal
          ' to "" in Visual Basic, so either hides it.
          If DataPointDsc = "" Then Return False
          Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  Public ReadOnly Property DataPointDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("DataPointDsc")
      If ToolTip = "" Then ToolTip = "Enter DataPointDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>The Campaign field</summary>     
  <VSEditor("tblDataPoint", "Campaign")>
  Public Property Campaign As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.Campaign
      If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Guid)("Campaign")
      Return Nothing
    End Get
    Set(value As Guid)
      Dim CurrentValue As Guid
      CurrentValue = ItemModel.Campaign
      If ChangePropertyValue(ItemModel.Campaign, value, "Campaign") Then
        RaisePropertyChanged("Campaign")
      End If
      PropertyModified("Campaign", CurrentValue, True)
    End Set
  End Property

  Public ReadOnly Property Campaign_Label As String
    Get
      Dim sCustLabel As String = ""
      If UserGetLabelDsc("Campaign", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("Campaign", "Campaign")
      End If
    End Get
  End Property

  Public ReadOnly Property Campaign_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Campaign")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look : Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  Public ReadOnly Property Campaign_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Campaign")
      If ToolTip = "" Then ToolTip = "Enter Campaign"
      Return ToolTip
    End Get
  End Property

  ''' <summary>The Award field</summary>     
  <VSEditor("tblDataPoint", "Award")>
  Public Property Award As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.Award
      If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Integer)("Award")
      ' Return Nothing in an Integer property yields 0, which also makes Award_Visible hide the
      ' field in Look mode.
      Return Nothing
    End Get
    Set(value As Integer)
      Dim CurrentValue As Integer
      CurrentValue = ItemModel.Award
      If ChangePropertyValue(ItemModel.Award, value, "Award") Then
        RaisePropertyChanged("Award")
      End If
      PropertyModified("Award", CurrentValue, True)
    End Set
  End Property

  Public ReadOnly Property Award_Label As String
    Get
      Dim sCustLabel As String = ""
      If UserGetLabelDsc("Award", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("Award", "Award")
      End If
    End Get
  End Property

  Public ReadOnly Property Award_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Award")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look
          ' In Look mode an Award of 0 hides the field, for example when no record or lookup row
          ' is loaded.
          If Award = 0 Then Return False
          Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  Public ReadOnly Property Award_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Award")
      If ToolTip = "" Then ToolTip = "Enter Award"
      Return ToolTip
    End Get
  End Property

  ''' <summary>The RecordRepeats field</summary>     
  <VSEditor("tblDataPoint", "RecordRepeats")>
  Public Property RecordRepeats As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.RecordRepeats
      If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Boolean)("RecordRepeats")
      ' Return Nothing in a Boolean property yields False.
      Return Nothing
    End Get
    Set(value As Boolean)
      Dim CurrentValue As Boolean
      CurrentValue = ItemModel.RecordRepeats
      If ChangePropertyValue(ItemModel.RecordRepeats, value, "RecordRepeats") Then
        RaisePropertyChanged("RecordRepeats")
      End If
      PropertyModified("RecordRepeats", CurrentValue, True)
    End Set
  End Property

  Public ReadOnly Property RecordRepeats_Label As String
    Get
      Dim sCustLabel As String = ""
      If UserGetLabelDsc("RecordRepeats", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("RecordRepeats", "Record Repeats")
      End If
    End Get
  End Property

  Public ReadOnly Property RecordRepeats_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RecordRepeats")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look : Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  Public ReadOnly Property RecordRepeats_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("RecordRepeats")
      If ToolTip = "" Then ToolTip = "Enter RecordRepeats"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      ' A user-supplied abbreviation wins; an empty one falls back to the lookup row's
      ' abbreviation, or to one derived from DisplayName when no lookup row exists.
      Dim sAbbrv As String = GetAbbrv()
      If sAbbrv = "" Then
        If LKViewModel Is Nothing Then
          sAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          sAbbrv = LKViewModel.AbbrvDsc
        End If
      End If
      Return sAbbrv
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      ' Resolution order: a user-supplied display name, then the lookup row's name, then the
      ' description; a newly added record with an empty description shows "Adding New Record"
      ' instead.
      Dim sDisplayName As String = GetDisplayName()
      If sDisplayName = "" Then
        If LKViewModel Is Nothing Then
          sDisplayName = CoreFunctions.IIf(DataPointDsc Is Nothing, "", DataPointDsc)
          If sDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then sDisplayName = "Adding New Record"
        Else
          sDisplayName = LKViewModel.DisplayName
        End If
      End If
      Return sDisplayName
    End Get
  End Property
#End Region
#Region "Dependant View Models"

  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' When no separate ViewModel is passed, the parent record card also serves as ParentViewModel.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel =
    Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

  Property DataPointEventViewModelCollection As DataPointEventViewModelCollection

  Private m_CurrentDataPointEventViewModel As DataPointEventViewModel
  Public Property CurrentDataPointEventViewModel As DataPointEventViewModel
    Get
      Return m_CurrentDataPointEventViewModel
    End Get
    Set(value As DataPointEventViewModel)
      ' ChangePropertyValue is given an empty property name and the specific change notification
      ' is raised on the next line instead.
      If ChangePropertyValue(m_CurrentDataPointEventViewModel, value, "") Then
        RaisePropertyChanged("CurrentDataPointEventViewModel")
      End If
    End Set
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' A user-defined size above zero wins; zero or less falls back to 800 by 380.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 380
    End Get
  End Property
#End Region
#Region "Record Card Navigation Properties"
  Private Property vmLK As ObservableCollection(Of ILKDataPointViewModel)

  Public ReadOnly Property LKDataPointViewModel As LKDataPointViewModel
    Get
      ' Casts the base LK view model; the cast fails when LKViewModel holds some other type.
      Return CType(LKViewModel, LKDataPointViewModel)
    End Get
  End Property
#End Region
#Region "Linked List Lookups"
#End Region
  ''' <summary>
  ''' Unlike LoadLinkedTables, this does not check that the child collection exists.
  ''' </summary>
  Protected Overrides Sub ClearDependencyLists()
    DataPointEventViewModelCollection.ClearCollection()
  End Sub
  Protected Overrides Sub LoadLinkedTables()
    If DataPointEventViewModelCollection IsNot Nothing Then
      ' Fills the child list from the event models carried on the loaded record.
      DataPointEventViewModelCollection.LoadDependantList(ItemModel.DataPointEventModels)
    End If
  End Sub
  ''' <summary>
  ''' The new event model is created by the record model and then wrapped by the collection;
  ''' Modified is set so the parent counts as edited even though no field changed.
  ''' </summary>
  Function AddDataPointEvent() As DataPointEventViewModel
    Dim DataPointEventmodel As DataPointEventModel = ItemModel.AddDataPointEvent()
    Dim DataPointEventViewModel As DataPointEventViewModel = DataPointEventViewModelCollection.Add(DataPointEventmodel)
    Modified = True
    Return DataPointEventViewModel
  End Function
  ''' <summary>
  ''' Routed through the DataPoint setter so the key change is tracked like any other field edit.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    DataPoint = ID
  End Sub

  ''' <summary>
  ''' Prepares a new record: the child events are cleared and the first campaign in the lookup list
  ''' becomes the default; with no campaigns an error is shown and False stops the save. For
  ''' example, a lookup list of three campaigns gives the first one's ID.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim OKToSave As Boolean = True
    'Remove Dependant List items on CampaignLK ID  Change!
    DataPointEventViewModelCollection.ClearCollection()
    ' Added Parent Lookups             
    If CampaignLK.Count > 0 Then
      Campaign = CampaignLK.First.ID
    Else
      BaseViewModel.DisplayErrorMessage("Add New DataPoint", "Cannot create DataPoint As no entries In tblCampaign list")
      OKToSave = False
    End If

    Return OKToSave
  End Function

  Public Property CampaignLK As List(Of LKCampaignViewModel)

  Public ReadOnly Property AvailableCampaignLK As List(Of LKCampaignViewModel)
    Get
      If CampaignLK IsNot Nothing Then
        ' Archived campaigns are left out of the selectable list; the full CampaignLK list is
        ' still used to resolve the current value, so an archived campaign already assigned still
        ' displays.
        Return (From lk In CampaignLK Where lk.Archive = False).ToList
      End If
      Return Nothing
    End Get
  End Property
  Private m_Campaign_CampaignLK As LKCampaignViewModel
  Public Property Campaign_CampaignLK As LKCampaignViewModel
    Get
      If CampaignLK Is Nothing Then Return Nothing
      ' The cached lookup entry is reused while its ID still equals Campaign; otherwise the list
      ' is scanned again. For example, after Campaign changes from campaign A to campaign B, the
      ' cached A entry no longer matches and the loop finds B.
      If m_Campaign_CampaignLK Is Nothing OrElse m_Campaign_CampaignLK.ID <> Campaign Then
        For Each vmItem As LKCampaignViewModel In CampaignLK
          If vmItem.ID = Campaign Then
            m_Campaign_CampaignLK = vmItem
            Exit For
          End If
        Next
      End If
      Return m_Campaign_CampaignLK
    End Get
    Set(value As LKCampaignViewModel)
      ' The cache is set first, and Campaign and Modified change only when the chosen entry has a
      ' different ID, so re-selecting the current campaign leaves the record unmodified.
      m_Campaign_CampaignLK = value
      'Code for Change Property for LookupKey 
      If m_Campaign_CampaignLK IsNot Nothing AndAlso Campaign <> m_Campaign_CampaignLK.ID Then
        Campaign = m_Campaign_CampaignLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property Campaign_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim viewModel As LKCampaignViewModel = Campaign_CampaignLK
      ' With no matching lookup entry, the display name and description are Nothing;
      ' Campaign_Archive below returns False instead.
      If viewModel Is Nothing Then Return Nothing
      Return viewModel.DisplayName
    End Get
  End Property

  ''' <summary>The CampaignDsc field</summary>     
  <VSEditor("tblCampaign", "CampaignDsc", MaxLength:=100)>
  Public ReadOnly Property Campaign_CampaignDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(CampaignDsc Value)"
      Dim viewModel As LKCampaignViewModel = Campaign_CampaignLK
      If viewModel Is Nothing Then Return Nothing
      Return viewModel.CampaignDsc
    End Get
  End Property

  Public ReadOnly Property Campaign_CampaignDsc_Label As String
    Get
      Dim sCustLabel As String = ""
      If UserGetLabelDsc("Campaign_CampaignDsc", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("CampaignDsc", "Campaign")
      End If
    End Get
  End Property

  Public ReadOnly Property Campaign_CampaignDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Campaign_CampaignDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look
          ' In Look mode the campaign description is hidden when no lookup entry matched or its
          ' description is empty.
          If Campaign_CampaignDsc = "" Then Return False
          Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  ''' <summary>The Archive field</summary>     
  <VSEditor("tblCampaign", "Archive")>
  Public ReadOnly Property Campaign_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim viewModel As LKCampaignViewModel = Campaign_CampaignLK
      If viewModel Is Nothing Then Return False
      Return viewModel.Archive
    End Get
  End Property

  Public ReadOnly Property Campaign_Archive_Label As String
    Get
      Dim sCustLabel As String = ""
      If UserGetLabelDsc("Campaign_Archive", sCustLabel) Then
        Return sCustLabel
      Else
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
    End Get
  End Property

  Public ReadOnly Property Campaign_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Campaign_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
      End Select
      Select Case ViewMode
        Case ViewModeEnum.Look : Return True
        Case Else : Return True
      End Select
    End Get
  End Property

  '*********************************************************
  ' ViewModel Methods
  '*********************************************************

  Public Overrides Async Function GetItem(ID As Guid,
                                  Optional IncludeDependantsMask As Integer = 0) As _
    Task(Of ServerReplyContext)
    ' Stores the key on the view model, then defers to the overload that reads Me.ID.
    Me.ID = ID

    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(
                                  Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When the base class reports no update is needed, an empty reply is returned and nothing is
    ' fetched.
    If Not UpdateRequired() Then Return New ServerReplyContext

    ' Lookups load before the record so the campaign list is ready when bindings refresh.
    LookupsLoaded = Await LoadLookups()

    Call BeforeGetItem()

    Dim objProxy = New DataPointProxy
    Dim returnContext = Await objProxy.GetDataPointAsync(ID, Me.IncludeDependantsMask, False)

    If returnContext.Success Then
      ' A successful call that returns no model is turned into a failure with a not-found error,
      ' so callers only ever see Success with a model present.
      If returnContext.Model Is Nothing Then
        returnContext.ResultInformation = ""
        returnContext.Success = False
        returnContext.ErrorContext = New ErrorContext($"DataPoint with ID {ID} not found", "", "")
        Return returnContext.ToServerReplyContext
      End If
      ItemModel = returnContext.Model

      Call LoadLinkedTables()

      Call AfterGetItem()
      ' An empty property name signals that every bound property may have changed.
      RaisePropertyChanged("")
      ' Cleared last, so loading children and running AfterGetItem do not leave the freshly loaded
      ' record marked as edited.
      Modified = False
    End If
    Return returnContext.ToServerReplyContext
  End Function
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    '** Get Item for Lookup
    If LKViewModel Is Nothing Then
      Using objDataPointProxy = New DataPointProxy
        Dim ReturnContext = Await objDataPointProxy.DataPointLookupItemAsync(ID, False)
        If ReturnContext.Success Then
          LKViewModel = New LKDataPointViewModel With {.LKDataPointModel = ReturnContext.Model}
          Await LoadLookups()
        End If
        Return ReturnContext
      End Using
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Validation failure returns before the screen-update indicator starts, so no EndScreenUpdate
    ' is needed on that path.
    Dim objReturnContext = OKToSave()
    If Not objReturnContext.Success Then Return objReturnContext
    Call StartScreenUpdate($"Updating {DisplayName}", 0)

    objReturnContext = Await BeforeUpdateUserCode()
    If objReturnContext.Success Then

      Dim objProxy = New DataPointProxy

      ' Nothing is sent when the model holds no add, edit or delete; the reply from
      ' BeforeUpdateUserCode is then returned unchanged.
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        ' UpdateStages and UpdateProgress each advance by one around the server call, feeding the
        ' progress display.
        UpdateStages += 1
        objReturnContext = Await objProxy.UpdateDataPointAsync(ItemModel, False)

        UpdateProgress += 1

        If objReturnContext.Success Then

          Dim lkViewModelCollection As LKDataPointViewModelCollection = Nothing
          ' The console's shared lookup collection is used only when it holds DataPoint lookups;
          ' otherwise it stays Nothing and the list refresh and child sync below are skipped.
          If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKDataPointViewModelCollection Then
            lkViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKDataPointViewModelCollection)

          End If

          objReturnContext = Await AfterUpdateUserCode()
          If objReturnContext.Success Then

            Modified = False

            ' Runs before AcceptAllChanges because UpdateLKData branches on the WasAdded,
            ' WasAddedOrModified and WasDeleted flags.
            Await UpdateLKData(objProxy, lkViewModelCollection)

            If lkViewModelCollection IsNot Nothing Then
              lkViewModelCollection.RefreshLookupList()

              'Code to Save child Collection view models are added here
              Dim objDataPointEventProxy = New DataPointEventProxy
              ' Only events in the filtered list that still have a model are synced.
              For Each DataPointEventViewModel As DataPointEventViewModel In DataPointEventViewModelCollection.vmFilteredList
                If DataPointEventViewModel.ItemModel Is Nothing Then Continue For
                Await DataPointEventViewModel.UpdateLKData(objDataPointEventProxy)
              Next
              DataPointEventViewModelCollection.RefreshDependantList()
            End If

            RaisePropertyChanged("LKViewModel")

            ' Kept after every sync step so those steps see the change state of the save that just
            ' finished.
            ItemModel.AcceptAllChanges()
          End If
        End If
      End If
    End If
    ' Reached on every path after the indicator starts, whether the save succeeded or not.
    Call EndScreenUpdate()

    Return objReturnContext
  End Function

  '** Update Lookups For ViewModel
  Public Overloads Async Function UpdateLKData(DataPointProxy As DataPointProxy,
                                      LKDataPointViewModelCollection As LKDataPointViewModelCollection
                                      ) As Task
    'Code to Update the LK View Model by Fetching data using LK Proxy
    If ItemModel.WasAddedOrModified Then
      ' The sync copy is built from the view model properties, so it reflects the current field
      ' values rather than reading the model directly.
      Dim SyncTest As New syncDataPointModel With
          {
                          .DataPoint = DataPoint,
                          .DataPointDsc = DataPointDsc,
                          .Campaign = Campaign,
                          .Award = Award,
                          .RecordRepeats = RecordRepeats,
                          .Archive = Archive
                      }
      Dim ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKDataPointModel)
      Await DataPointProxy.UpdateDataPointToSyncAsync(True, SyncTest, False)

      If LKDataPointViewModelCollection IsNot Nothing Then
        ServerLKModelReplyContext = Await DataPointProxy.DataPointLookupItemAsync(DataPoint, False)
        If ServerLKModelReplyContext.Success Then
          If ServerLKModelReplyContext.Model IsNot Nothing Then
            Dim LKModel = ServerLKModelReplyContext.Model
            ' A new record gets a fresh lookup entry appended; an edited record has its existing
            ' entry, found by DataPoint ID, given the refreshed model.
            If ItemModel.WasAdded Then
              If LKDataPointViewModelCollection.vmLK IsNot Nothing Then
                LKDataPointViewModelCollection.vmLK.Add(New LKDataPointViewModel With {.LKDataPointModel = LKModel})
              End If
            Else
              Dim LKViewModel = LKDataPointViewModelCollection.vmLK.Where(Function(lk) lk.ID = DataPoint).FirstOrDefault
              If LKViewModel IsNot Nothing Then
                LKViewModel.LKDataPointModel = LKModel
              End If
            End If
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      ' For a deleted record, the matching lookup entry is removed from the shared list before the
      ' server sync delete is sent.
      Dim LKViewModel As LKDataPointViewModel = Nothing
      Dim Model As LKDataPointModel = Nothing
      If LKDataPointViewModelCollection IsNot Nothing Then
        LKViewModel = LKDataPointViewModelCollection.vmLK.Where(Function(lk) lk.ID = DataPoint).FirstOrDefault
        Model = LKViewModel.LKDataPointModel
        LKDataPointViewModelCollection.vmLK.Remove(LKViewModel)
      End If
      Await DataPointProxy.DeleteDataPointToSyncAsync(True, DataPoint, False)
    End If
  End Function

  ''' <summary>
  ''' Same server sync as the overload above, but without touching any lookup collection.
  ''' </summary>
  Public Overloads Async Function UpdateLKData(
                                      DataPointProxy As DataPointProxy) As Task
    'Code to Update the LK View Model by Fetching data using LK Proxy
    If ItemModel.WasAddedOrModified Then
      Dim SyncTest As New syncDataPointModel With
          {
                          .DataPoint = DataPoint,
                          .DataPointDsc = DataPointDsc,
                          .Campaign = Campaign,
                          .Award = Award,
                          .RecordRepeats = RecordRepeats,
                          .Archive = Archive
                      }
      Await DataPointProxy.UpdateDataPointToSyncAsync(True, SyncTest, False)
    ElseIf ItemModel.WasDeleted Then
      Await DataPointProxy.DeleteDataPointToSyncAsync(True, DataPoint, False)
    End If
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    ' The flag is set before the first await, so a repeated call made while loading returns True
    ' without starting a second fetch.
    If LookupsLoaded Then Return True
    LookupsLoaded = True

    Dim objLoadProxy = New CampaignProxy
    ' ConfigureAwait(False) lets the rest of this method, including the change notifications,
    ' continue on a thread-pool thread rather than the caller's context.
    Dim vmList = Await objLoadProxy.CampaignLookupAsync("", False).ConfigureAwait(False)
    'Save to publicList
    Dim CampaignLookup As New List(Of LKCampaignViewModel)
    If vmList.Success Then
      For Each LK In vmList.ModelList
        Dim objLKViewModel As New LKCampaignViewModel With {.LKCampaignModel = LK}
        CampaignLookup.Add(objLKViewModel)
      Next
      CampaignLK = CampaignLookup
    Else
      ' A failed lookup leaves an empty list rather than Nothing, so SetLookupValues reports no
      ' campaigns and AvailableCampaignLK returns an empty list.
      CampaignLK = New List(Of LKCampaignViewModel)
    End If
    '** LookupList here
    RaisePropertyChanged("AvailableCampaignLK")
    RaisePropertyChanged("Campaign_DisplayName")
    RaisePropertyChanged("Campaign_DisplayName")
    Return True
  End Function

#Region "Static Design Mode Models"
  ''' <summary>
  ''' Each access returns a new view model with empty record and lookup models, so design-time
  ''' bindings have objects to read while the getters return their design-mode values.
  ''' </summary>
  Public Shared ReadOnly Property DataPointViewModel_DesignMode As DataPointViewModel
    Get
      ' create mock view model by loading in some dummy data
      Dim vm = New DataPointViewModel
      'Initialize Model
      vm.ItemModel = New DataPointModel
      vm.LKViewModel = New LKDataPointViewModel With {.LKDataPointModel = New LKDataPointModel}

      Return vm
    End Get
  End Property
#End Region


End Class
