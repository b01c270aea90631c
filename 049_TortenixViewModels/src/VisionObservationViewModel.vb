' Presents one vision observation record to an editing screen. The ID and description read from
' the loaded record model when there is one and otherwise from the lookup view model; writes go
' through ChangePropertyValue and PropertyModified so the base class can track edits. GetItem
' fetches the full record through the proxy, and Save sends changes back and then calls
' UpdateLKData to mirror them into the sync store and the console's lookup list. The label,
' visibility and tooltip properties each let user code supply a value before a built-in fallback
' applies. GetItem(ID) must set the ID before the parameterless GetItem reads it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.DataProxy
''' <summary>
''' Each column follows one pattern: a value property tagged with VSEditor naming table and column,
''' plus _Label, _Visible and _ToolTip companions looked up by the column name as a string, so
''' renaming a column means changing every literal.
''' </summary>
Public Class VisionObservationViewModel
  Inherits RecordCardBaseViewModel(Of VisionObservationModel)

  <VSEditor("tblVisionObservation", "VisionObservation")>
  Public Property VisionObservation() As Guid 'Ensure this is a property, not a field
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The full record wins over the lookup. Once GetItem has loaded ItemModel the lookup row is
      ' ignored; before that, the ID comes from the lookup's "ID" column.
      If Not ItemModel Is Nothing Then
        Return ItemModel.VisionObservation
      ElseIf Not LKVisionObservationViewModel Is Nothing Then
        Return LKVisionObservationViewModel.GetValue(Of Guid)("ID")
      End If
      Return Nothing
    End Get
    Set(value As Guid)
      ' The setter writes straight into ItemModel, so a model must already be assigned; the lookup
      ' fallback in the getter is read-only.
      Dim OriginalValue As Guid = ItemModel.VisionObservation
      ' Change notification is raised only when ChangePropertyValue reports True.
      If ChangePropertyValue(ItemModel.VisionObservation, value, "VisionObservation") Then
        RaisePropertyChanged("VisionObservation")
      End If
      ' PropertyModified runs whether or not the value changed and receives the value captured
      ' before the write.
      PropertyModified("VisionObservation", OriginalValue)
    End Set
  End Property
  Public ReadOnly Property VisionObservation_Label() As String
    Get
      Dim sDsc As String = ""
      ' User code gets first chance to fill sDsc; otherwise GetTextString is asked for the
      ' column's text, with "Vision Observation" as the default.
      If Not UserGetLabelDsc("VisionObservation", sDsc) Then sDsc = GetTextString("VisionObservation", "Vision Observation")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property VisionObservation_Visible() As Boolean
    Get
      ' User code decides first and only Unknown reaches the built-in rule; any value outside the
      ' three enum members hides the field. For the ID field the built-in rule shows it in every
      ' view mode.
      Select Case UserCodeCheckVisibility("VisionObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VisionObservation_ToolTip() As String
    Get
      Dim sToolTip As String = Me.UserDefinedToolTip("VisionObservation")
      ' An empty user tooltip counts as none, so the default text is used.
      If sToolTip = "" Then sToolTip = "Enter VisionObservation"
      Return sToolTip
    End Get
  End Property

  <VSEditor("tblVisionObservation", "VisionObservationDsc", MaxLength:=100)>
  Public Property VisionObservationDsc() As String 'Ensure this is a property, not a field
    Get
      If isDesignMode Then Return "(VisionObservationDsc Value)"
      If Not ItemModel Is Nothing Then
        Return ItemModel.VisionObservationDsc
      ElseIf Not LKVisionObservationViewModel Is Nothing Then
        Return LKVisionObservationViewModel.GetValue(Of String)("VisionObservationDsc")
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: the description cannot be nulled through binding,
      ' and PropertyModified is not called.
      If value Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.VisionObservationDsc
      If ChangePropertyValue(ItemModel.VisionObservationDsc, value, "VisionObservationDsc") Then
        RaisePropertyChanged("VisionObservationDsc")
      End If
      PropertyModified("VisionObservationDsc", OriginalValue)
    End Set
  End Property
  Public ReadOnly Property VisionObservationDsc_Label() As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("VisionObservationDsc", sDsc) Then sDsc = GetTextString("VisionObservationDsc", "Vision Observation")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property VisionObservationDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
          ' In Search mode the description field is hidden while empty. With no search value
          ' typed, VisionObservationDsc is "" (or Nothing, which VB also treats as equal to ""),
          ' so this returns False; in other modes it stays visible.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
            If VisionObservationDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VisionObservationDsc_ToolTip() As String
    Get
      Dim sToolTip As String = Me.UserDefinedToolTip("VisionObservationDsc")
      If sToolTip = "" Then sToolTip = "Enter VisionObservationDsc"
      Return sToolTip
    End Get
  End Property
  Public ReadOnly Property AbbrvDsc() As String
    Get
      If isDesignMode Then Return "AB"
      ' A user-assigned abbreviation wins. Otherwise it is derived from DisplayName when no lookup
      ' is loaded, or taken from the lookup view model.
      Dim sAbbrv As String = GetAbbrv() 'See if the user assigned a value to the Abbreviation
      If sAbbrv = "" Then 'If they didn't assign a value, we'll get one
        If LKViewModel Is Nothing Then
          sAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          sAbbrv = LKViewModel.AbbrvDsc
        End If
      End If
      Return sAbbrv
    End Get
  End Property
  Public ReadOnly Property DisplayName() As String
    Get
      Dim sDisplayName As String = GetDisplayName() 'See if the user assigned a value to the DisplayName
      If sDisplayName = "" Then 'If they didn't assign a value, we'll get one
        If LKViewModel Is Nothing Then
          ' Without a lookup, the name is the description, with Nothing turned into "" so the
          ' empty check below catches both. A new record with no description yet shows "Adding New
          ' Record".
          sDisplayName = CoreFunctions.IIf(Of String)(VisionObservationDsc Is Nothing, "", VisionObservationDsc)
          If sDisplayName = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded Then
            sDisplayName = "Adding New Record"
          End If
        Else
          ' Once a lookup view model exists, its DisplayName is used even if ItemModel holds newer
          ' edits.
          sDisplayName = LKViewModel.DisplayName
        End If
      End If
      Return sDisplayName
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' User code can override the size with any positive value; zero or negative falls back to
      ' 800 wide, and to 300 high below.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300
    End Get
  End Property
  Dim WithEvents vmLK As ObservableCollection(Of ILKVisionObservationViewModel)
  ''' <summary>
  ''' Typed access to the base LKViewModel, which the ID and description getters use as their
  ''' fallback source.
  ''' </summary>
  Public ReadOnly Property LKVisionObservationViewModel() As LKVisionObservationViewModel
    Get
      Return LKViewModel
    End Get
  End Property
  Public Sub New()
  End Sub
  ''' <summary>
  ''' When no separate view model is given, the record card parent also serves as ParentViewModel.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel,
                   Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub
  ''' <summary>
  ''' This record has no lookup lists of its own, so lookups are reported as loaded.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim bLookupsLoaded As Boolean = True
    Return bLookupsLoaded
  End Function
  Protected Overrides Sub ClearDependencyLists()
  End Sub
  Protected Overrides Sub LoadLinkedTables()
  End Sub
  ''' <summary>
  ''' Routes the generic record ID through the VisionObservation setter, so ItemModel must already
  ''' exist and the assignment is tracked like any edit.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    VisionObservation = ID
  End Sub
  ''' <summary>
  ''' Gives designers an instance with both ItemModel and LKViewModel set to fresh empty models, so
  ''' neither fallback branch meets Nothing.
  ''' </summary>
  Public Shared ReadOnly Property VisionObservationViewModel_DesignMode() As VisionObservationViewModel
    Get
      Dim vm As New VisionObservationViewModel
      Dim oItemModel As New VisionObservationModel
      vm.ItemModel = oItemModel
      Dim lkitem As New LKVisionObservationModel()
      Dim LKViewModel As New LKVisionObservationViewModel
      LKViewModel.LKVisionObservationModel = lkitem
      vm.LKViewModel = LKViewModel
      Return vm
    End Get
  End Property

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID 'Set the ID so that we have a return address for the sString reply
    Return Await GetItem(IncludeDependantsMask)
  End Function
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When the base class reports no update is needed, an empty reply is returned and the current
    ' model is kept.
    If Not UpdateRequired() Then Return New ServerReplyContext
    Dim bLookupsLoaded As Boolean = LookupsLoaded 'See if we are loading lookups as we get the record
    LookupsLoaded = Await LoadLookups() 'Initiate LoadLookups here so it is loading while we retrieve the record (Async allows this, and starts loading now).
    BeforeGetItem()

    Dim VisionObservationProxy As New VisionObservationProxy
    Dim srvModelReply As ServerModelReplyContext(Of VisionObservationModel) = Await VisionObservationProxy.GetVisionObservationAsync(ID())
    If srvModelReply.Success Then
      ' A successful call with no model means the ID does not exist. The reply is turned into a
      ' failure carrying a "VisionObservation with ID ... not found" message, and ItemModel is
      ' left unchanged.
      If srvModelReply.Model Is Nothing Then
        srvModelReply.ResultInformation = ""
        srvModelReply.Success = False
        srvModelReply.ErrorContext = New ErrorContext(String.Format("VisionObservation with ID {0} not found", ID))
        Return srvModelReply.ToServerReplyContext
      End If
      ' The model is set before linked tables and AfterGetItem run so they see the new record, and
      ' Modified is reset last so the load itself does not count as an edit.
      ItemModel = srvModelReply.Model
      LoadLinkedTables()

      AfterGetItem()

      RaisePropertyChanged()
      Modified = False
    End If
    Return srvModelReply.ToServerReplyContext
  End Function
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    If Not LKViewModel Is Nothing Then Return New ServerReplyContext() 'If lkviewmodel is already loaded, just exit
    Using VisionObservationProxy As New VisionObservationProxy
      ' The lookup row is fetched by the current ID. On failure LKViewModel stays Nothing, so a
      ' later call tries again.
      Dim srvLKmodelreply As ServerLKModelReplyContext(Of LKVisionObservationModel) = Await VisionObservationProxy.VisionObservationLookupItemAsync(ID)
      If srvLKmodelreply.Success Then
        LKViewModel = New LKVisionObservationViewModel With {.LKVisionObservationModel = srvLKmodelreply.Model}
        Await LoadLookups()
      End If
      Return srvLKmodelreply
    End Using
  End Function
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    Dim loadreply As ServerReplyContext = OKToSave() 'Ensures that all approved save functions are run.
    If Not loadreply.Success Then Return loadreply
    ' StartScreenUpdate is paired with the EndScreenUpdate below, which every non-throwing path
    ' from here reaches, including failed user code or a failed server update.
    StartScreenUpdate("Updating " & DisplayName)
    loadreply = Await BeforeUpdateUserCode()
    If loadreply.Success Then
      Dim oProxy As New VisionObservationProxy
      'Run model through any user code or data updates
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        ' UpdateStages and UpdateProgress each advance by one around the single server update,
        ' keeping the two counters in step.
        UpdateStages += 1 'Record updating (1 stage)
        loadreply = Await oProxy.UpdateVisionObservationAsync(ItemModel)
        UpdateProgress += 1

        If loadreply.Success Then
          Dim lkvmCollection As LKVisionObservationViewModelCollection = Nothing
          ' The console's shared lookup collection is used only when it currently holds vision
          ' observation lookups. Otherwise lkvmCollection stays Nothing and UpdateLKData only
          ' syncs.
          If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationViewModelCollection Then
            lkvmCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
          End If
          'Update any data within user code models
          loadreply = Await AfterUpdateUserCode()
          If loadreply.Success Then

            ' AcceptAllChanges runs after UpdateLKData, which branches on the model's WasAdded,
            ' WasModified and WasDeleted state.
            Modified = False
            Await UpdateLKData(oProxy, lkvmCollection)

            If Not lkvmCollection Is Nothing Then
              lkvmCollection.RefreshLookupList()
            End If
            RaisePropertyChanged("LKViewModel")
            ItemModel.AcceptAllChanges()
          End If
        End If
      End If
    End If
    EndScreenUpdate()
    Return loadreply
  End Function
  ''' <summary>
  ''' Mirrors a saved change into the sync store and the given lookup collection. An added or
  ''' modified record is sent as a sync model built from ID, description and Archive, then its fresh
  ''' lookup row is appended if new or swapped into the matching entry if existing. A deleted record
  ''' is removed from the collection before the sync delete.
  ''' </summary>
  Public Async Function UpdateLKData(VisionObservationProxy As VisionObservationProxy, LKVisionObservationViewModelCollection As LKVisionObservationViewModelCollection) As Task
    Dim lkItem As LKVisionObservationModel
    If ItemModel.WasAddedOrModified Then
      Dim syncps As New syncVisionObservationModel
      syncps.VisionObservation = VisionObservation
      syncps.VisionObservationDsc = VisionObservationDsc
      syncps.Archive = Archive
      Await VisionObservationProxy.UpdateVisionObservationToSyncAsync(True, syncps)
      'Get the updated database order record (to load the lk record)
      If Not LKVisionObservationViewModelCollection Is Nothing Then
        Dim srvModelReply As ServerLKModelReplyContext(Of LKVisionObservationModel) = Await VisionObservationProxy.VisionObservationLookupItemAsync(VisionObservation)
        ' A failed or empty lookup fetch leaves the collection as it was.
        If srvModelReply.Success AndAlso Not srvModelReply.Model Is Nothing Then
          lkItem = srvModelReply.Model
          If ItemModel.WasAdded Then 'If inserting and the user cancels without saving, this deletes the addition from the collection
            If Not LKVisionObservationViewModelCollection.vmLK Is Nothing Then
              LKVisionObservationViewModelCollection.vmLK.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = lkItem})
            End If
          Else
            ' Entries are matched by ID; if no entry matches, nothing is replaced.
            Dim theLK As LKVisionObservationViewModel = LKVisionObservationViewModelCollection.vmLK.Where(Function(lk) lk.ID = VisionObservation).FirstOrDefault
            If Not theLK Is Nothing Then theLK.LKVisionObservationModel = lkItem
          End If
        End If
      End If
    Else
      If ItemModel.WasDeleted Then 'If parent record was deleted
        'Delete from collections
        Dim theLK As LKVisionObservationViewModel = Nothing
        ' With no collection, only the sync delete runs.
        If Not LKVisionObservationViewModelCollection Is Nothing Then
          theLK = LKVisionObservationViewModelCollection.vmLK.Where(Function(lk) lk.ID = VisionObservation).FirstOrDefault
          If theLK IsNot Nothing Then lkItem = theLK.LKVisionObservationModel
          If theLK IsNot Nothing Then LKVisionObservationViewModelCollection.vmLK.Remove(theLK) 'Remove from collection (so that screen is updated)
        End If
        'Sync to database
        Await VisionObservationProxy.DeleteVisionObservationToSyncAsync(True, VisionObservation)
      End If
    End If
  End Function

  ''' <summary>
  ''' Sync-only variant for callers without a lookup collection. It uses the same add, modify and
  ''' delete branching but fetches no lookup row.
  ''' </summary>
  Public Async Function UpdateLKData(VisionObservationProxy As VisionObservationProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim syncps As New syncVisionObservationModel
      syncps.VisionObservation = VisionObservation
      syncps.VisionObservationDsc = VisionObservationDsc
      syncps.Archive = Archive
      Await VisionObservationProxy.UpdateVisionObservationToSyncAsync(True, syncps)
    Else
      If ItemModel.WasDeleted Then 'If parent record was deleted
        Await VisionObservationProxy.DeleteVisionObservationToSyncAsync(True, VisionObservation)
      End If
    End If
  End Function
  ''' <summary>
  ''' There is nothing to fetch. The task completes at once with True, which GetItem stores in
  ''' LookupsLoaded.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    LookupsLoaded = True 'If we need to actually load lookups, this is handled in GetLookupItem (run from GetItem)
    Return Await Task.FromResult(True)
  End Function

End Class
