' Wraps a single DataPoint record for data binding. Each field property reads from the loaded
' ItemModel, or from the lookup row when only that is loaded, and writes back through
' ChangePropertyValue and PropertyModified so that change state is tracked. Companion _Label,
' _Visible and _ToolTip properties let user code override captions, visibility and hints before
' falling back to language strings. GetItemAsync loads lookups, fetches the model through
' DataPointProxy and then its dependant events; SaveDataAsync sends changes, then
' UpdateLKDataAsync mirrors them to the sync store and the displayed lookup list before changes
' are accepted.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DataPointViewModel
    Inherits RecordCardBaseViewModel(Of DataPointModel)
#Region "Model Properties"
#Region "Property - DataPoint Award"
    ''' <summary>
    ''' Reads fall through in order: a fixed design-time sample, then the full model, then the
    ''' lookup row's "Award" column, and finally Nothing, which for an Integer yields 0.
    ''' </summary>
    <VSEditor("tblDataPoint", "Award")>
    Public Property Award As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Award
            If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Integer)("Award")
            Return Nothing
        End Get
        Set(value As Integer)
            ' Writes are dropped when only a lookup row is loaded, since there is no model to hold
            ' them. PropertyModified is called even when ChangePropertyValue returns False, and it
            ' gets the value captured before the write.
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.Award
                If ChangePropertyValue(ItemModel.Award, value, "Award") Then
                    RaisePropertyChanged("Award")
                End If
                PropertyModified("Award", OriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' User code gets the first chance to supply the caption through UserGetLabelDsc's by-reference
    ''' result; otherwise the language table is asked for key "Award", with "Award" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property Award_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Award", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Award", "Award")
        End Get
    End Property

    ''' <summary>
    ''' A user-code Hide or Show wins outright. When user code has no setting, the edit form shows
    ''' the field only for a non-zero award: for Award = 0, (0 = 0) = False evaluates to False, so
    ''' the field is hidden. Every other view mode shows it. Any other enum value ends at Return
    ''' False.
    ''' </summary>
    Public ReadOnly Property Award_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Award")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case ViewModeEnum.Edit_Form : Return (Award = 0) = False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An empty user tooltip falls back to the language string. This includes Nothing, because VB
    ''' string comparison treats Nothing = "" as True.
    ''' </summary>
    Public ReadOnly Property Award_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Award")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("Award_ToolTip", "Enter Award")
            Return Result
        End Get
    End Property
#End Region
#Region "Property - DataPoint Campaign"
    <VSEditor("tblDataPoint", "Campaign")>
    Public Property Campaign As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Campaign
            If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Guid)("Campaign")
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.Campaign
                If ChangePropertyValue(ItemModel.Campaign, value, "Campaign") Then
                    RaisePropertyChanged("Campaign")
                    ' A changed campaign also raises Campaign_CampaignLK, so bindings on the
                    ' selected campaign lookup refresh along with the key.
                    RaisePropertyChanged("Campaign_CampaignLK")
                End If
                PropertyModified("Campaign", OriginalValue, True)
            End If
        End Set
    End Property
#End Region
    Public ReadOnly Property Campaign_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Campaign", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Campaign", "Campaign")
        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide Campaign; with no user setting it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Campaign_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Campaign")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Campaign_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Campaign")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("Campaign_ToolTip", "Enter Campaign")
            Return Result
        End Get
    End Property

#Region "Property - DataPoint Data Point"
    <VSEditor("tblDataPoint", "DataPoint")>
    Public Property DataPoint As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.DataPoint
            ' When only a lookup row is loaded, the record key is read from its "ID" column, not
            ' from a "DataPoint" column.
            If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.DataPoint
                If ChangePropertyValue(ItemModel.DataPoint, value, "DataPoint") Then
                    RaisePropertyChanged("DataPoint")
                End If
                PropertyModified("DataPoint", OriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DataPoint_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DataPoint", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DataPoint", "Data Point")
        End Get
    End Property
    Public ReadOnly Property DataPoint_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DataPoint")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DataPoint_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DataPoint")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("DataPoint_ToolTip", "Enter Data Point")
            Return Result
        End Get
    End Property
#End Region
#Region "Property - DataPoint Data Point"
    ''' <summary>
    ''' The 100-character limit is declared on the VSEditor attribute; the setter itself applies no
    ''' length check.
    ''' </summary>
    <VSEditor("tblDataPoint", "DataPointDsc", MaxLength:=100)>
    Public Property DataPointDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(DataPointDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DataPointDsc
            If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of String)("DataPointDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' Unlike the other setters, a Nothing value is ignored, so a binding cannot set the
            ' description to Nothing; an empty string is still written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.DataPointDsc
                If ChangePropertyValue(ItemModel.DataPointDsc, value, "DataPointDsc") Then
                    RaisePropertyChanged("DataPointDsc")
                End If
                PropertyModified("DataPointDsc", OriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DataPointDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DataPointDsc", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DataPointDsc", "Data Point")
        End Get
    End Property
    Public ReadOnly Property DataPointDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DataPointDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        ' In the edit form a blank description hides the field. Nothing also
                        ' counts as blank, because Nothing = "" is True in VB string comparison.
                        Case ViewModeEnum.Edit_Form : Return (DataPointDsc = "") = False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DataPointDsc_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DataPointDsc")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("DataPointDsc_ToolTip", "Enter Data Point")
            Return Result
        End Get
    End Property
#End Region
#Region "Property - DataPoint Record Repeats"
    <VSEditor("tblDataPoint", "RecordRepeats")>
    Public Property RecordRepeats As Boolean
        Get
            ' Design mode returns Nothing, which for a Boolean is False, rather than a sample
            ' value like the other fields.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.RecordRepeats
            If LKDataPointViewModel IsNot Nothing Then Return LKDataPointViewModel.GetValue(Of Boolean)("RecordRepeats")
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.RecordRepeats
                If ChangePropertyValue(ItemModel.RecordRepeats, value, "RecordRepeats") Then
                    RaisePropertyChanged("RecordRepeats")
                End If
                PropertyModified("RecordRepeats", OriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RecordRepeats_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RecordRepeats", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("RecordRepeats", "Record Repeats")
        End Get
    End Property
    Public ReadOnly Property RecordRepeats_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RecordRepeats")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RecordRepeats_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("RecordRepeats")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("RecordRepeats_ToolTip", "Enter Record Repeats")
            Return Result
        End Get
    End Property
#End Region
#End Region

#Region "Model storage properties"
    ''' <summary>
    ''' Falls back in steps. First comes a user-supplied abbreviation from GetAbbrv, then the lookup
    ''' row's abbreviation, or, when no lookup row exists, an abbreviation built by CoreFunctions
    ''' from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "AB"
            Dim Result As String = GetAbbrv()
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Result = LKViewModel.AbbrvDsc
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied display name wins. Without one, a loaded lookup row supplies the name;
    ''' otherwise the description is used, and a new unsaved record with no description shows
    ''' "Adding New Record" instead of a blank caption.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Result As String = ""
            Result = GetDisplayName()
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = If(DataPointDsc Is Nothing, "", DataPointDsc)
                    If Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Result = "Adding New Record"
                Else
                    Result = LKViewModel.DisplayName
                End If
            End If
            Return Result
        End Get
    End Property
#End Region
#Region "Dependant ViewModel Lists"
    ''' <summary>
    ''' Holds the record's DataPointEvent children. It is created in DefineDependantViewModels,
    ''' filled in LoadLinkedTablesAsync and emptied in ClearDependencyLists.
    ''' </summary>
    Private _DataPointEventViewModelCollection As DataPointEventViewModelCollection
    Public Property DataPointEventViewModelCollection As DataPointEventViewModelCollection
        Get
            Return _DataPointEventViewModelCollection
        End Get
        Set(value As DataPointEventViewModelCollection)
            _DataPointEventViewModelCollection = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to the collection's current item, so DataPointEventViewModelCollection must already
    ''' exist whenever this property is read or written.
    ''' </summary>
    Public Property CurrentDataPointEventViewModel As DataPointEventViewModel
        Get
            Return DataPointEventViewModelCollection.CurrentListViewModel
        End Get
        Set(value As DataPointEventViewModel)
            If ChangePropertyValue(DataPointEventViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentDataPointEventViewModel")
        End Set
    End Property
#End Region
#Region "LK ViewModel"
    ''' <summary>
    ''' Typed view of the base LKViewModel; the field getters above consult it only when ItemModel
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property LKDataPointViewModel As LKDataPointViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region
#Region "Lookup ViewModel Lists"
#End Region

    Private _ParentExtractViewModel As DataPointViewModel
    Private Property ParentExtractViewModel As DataPointViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As DataPointViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

    Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' The three assignments come before InitialiseViewModel, so initialisation runs with the root,
    ''' the parent and the complex flag already set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' Passes Me as the collection's parent, so the event view models it holds belong to this
        ' record.
        DataPointEventViewModelCollection = New DataPointEventViewModelCollection(RootViewModel, Me, True)
    End Sub
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
    Protected Overrides Sub ClearDependencyLists()
        DataPointEventViewModelCollection.ClearCollection(True)
    End Sub

#Region "ViewModel - Adding new DataPointEvent"
    ''' <summary>
    ''' Requires ItemModel to be loaded. The child model is created on the record model first and
    ''' then wrapped with the event collection as its owner. Modified is set so the parent record
    ''' counts as changed, and the refresh makes the last list entry current.
    ''' </summary>
    Public Function AddDataPointEvent() As DataPointEventViewModel
        Dim DataPointEventModel = ItemModel.AddDataPointEvent()
        Dim DataPointEventViewModel As DataPointEventViewModel = New DataPointEventViewModel(DataPointEventViewModelCollection, True, DataPointEventModel, Nothing, False)
        Modified = True
        DataPointEventViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentToLast)
        Return DataPointEventViewModel
    End Function
#End Region
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the DataPoint setter, so the key change is tracked like a user edit and is
        ' dropped when no ItemModel is loaded.
        DataPoint = ID
    End Sub
#Region "Lookups ViewModel Lists"
#Region "Lookup ViewModel List - Campaign (CampaignLK)"
    ''' <summary>
    ''' Full campaign lookup list filled by LoadLookupsAsync; it stays Nothing until lookups have
    ''' loaded.
    ''' </summary>
    Public Property CampaignLK As List(Of LKCampaignViewModel)
    Private m_Campaign_CampaignLK As LKCampaignViewModel

    ''' <summary>
    ''' Returns the campaign lookup filtered for the "Campaign" field by the base FilterLookup, or
    ''' Nothing while CampaignLK is still unset.
    ''' </summary>
    Public ReadOnly Property AvailableCampaignLK As List(Of LKCampaignViewModel)
        Get
            'remove required code below if filtering not required
            If CampaignLK IsNot Nothing Then
                Return FilterLookup("Campaign", CampaignLK)
            End If
            Return Nothing
        End Get
    End Property
    <VSEditor("tblCampaign", "CampaignDsc", MaxLength:=100)>
    Public ReadOnly Property Campaign_CampaignDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(CampaignDsc Value)"
            ' The null-conditional gives Nothing instead of throwing when no campaign lookup is
            ' selected.
            Return Campaign_CampaignLK?.CampaignDsc
        End Get
    End Property
    Public ReadOnly Property Campaign_CampaignDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Campaign_CampaignDsc", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("CampaignDsc", "Campaign")
        End Get
    End Property
    Public ReadOnly Property Campaign_CampaignDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Campaign_CampaignDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        ' In the edit form the campaign text is shown only when it is non-empty; a
                        ' Nothing from the ?. above counts as empty.
                        Case ViewModeEnum.Edit_Form : Return (Campaign_CampaignDsc = "") = False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#Region "Lookups Property - Campaign Archive"
    ''' <summary>
    ''' Caption for the campaign's Archive column, using the same user-first, then language-table
    ''' lookup as the other labels.
    ''' </summary>
    Public ReadOnly Property Campaign_Archive_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Campaign_Archive", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property Campaign_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Campaign_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region
#End Region
#Region "DataPoint Property Selection Lists"

#End Region
#Region "GetItemAsync"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the key on the view model before delegating, so the overload below fetches this
        ' ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is kept on the view model because LoadLinkedTablesAsync reads it later to
        ' decide which dependant tables to load.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base reports that no update is needed, the current state is kept and nothing is
        ' fetched.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Lookups are loaded before the record fetch, so CampaignLK is filled by the time
        ' ItemModel arrives; LoadLookupsAsync returns True on every path.
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim ServerReply = Await New DataPointProxy(UseMaster, False).GetDataPointModelAsync(ID, Me.IncludeDependantsMask)
        If ServerReply.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' message, so callers need only check Success.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext($"DataPoint with ID {ID} not found", "", "")
                Return ServerReply.ToServerReplyContext
            End If
            ' Order matters here. The model must be assigned before LoadLinkedTablesAsync reads
            ' ItemModel.DataPointEventModels, and Modified is cleared last, so nothing set while
            ' loading or in AfterGetItemAsync leaves the record marked as changed.
            ItemModel = ServerReply.Model
            Await LoadLinkedTablesAsync()
            'Save this record's current state
            Await AfterGetItemAsync()
            Modified = False
        End If

        Return ServerReply.ToServerReplyContext
    End Function
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Does nothing when a lookup row is already held. Otherwise it fetches the lookup item for
        ' the current ID, wraps it as LKViewModel and loads the campaign lookups; the Using block
        ' disposes the proxy once the reply is returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using ClientProxy As DataPointProxy = New DataPointProxy(UseMaster, False)
            Dim TypedReply = Await ClientProxy.DataPointLookupItemAsync(ID)
            If TypedReply.Success Then
                LKViewModel = New LKDataPointViewModel With {.LKDataPointModel = TypedReply.Model}
                Await LoadLookupsAsync()
            End If
            Return TypedReply
        End Using
    End Function
    ''' <summary>
    ''' With the default mask of 0, the expression 0 And the enum value is 0, which is False, so a
    ''' plain GetItemAsync(ID) call leaves the event collection untouched. An empty reply is
    ''' returned as an already completed task.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This is a bit test on the mask. Events are loaded only when the DataPointEventModel bit is
        ' set, and the first event becomes current.
        If IncludeDependantsMask And DataPointDependantEnum.DataPointEventModel Then
            Await DataPointEventViewModelCollection.LoadDependantListAsync(ItemModel.DataPointEventModels)
            DataPointEventViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentToFirst)
        End If
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region
#Region "SaveData"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Runs in stages, each gated on Success. First comes the process-level user hook. Then,
        ' only for an added, modified or deleted model, come the before-update hook, the proxy
        ' update, the after-update hook, and the lookup and sync maintenance. An unchanged record
        ' goes straight to the after-process hook.
        Dim ReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ReplyContext.Success Then
            Dim DataPointProxy As New DataPointProxy(UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ReplyContext = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress are each raised by one around the server call
                ' for this record.
                UpdateStages += 1
                ReplyContext = Await DataPointProxy.UpdateDataPointModelAsync(ItemModel)
                UpdateProgress += 1
                If ReplyContext.Success Then
                    ReplyContext = Await AfterUpdateUserCodeAsync()
                    If ReplyContext.Success Then
                        Modified = False
                        'refresh dependant DataPoints
                        Dim LKDataPointViewModelCollection As LKDataPointViewModelCollection = Nothing
                        ' The displayed lookup list is touched only when the console is showing a
                        ' DataPoint lookup collection; otherwise Nothing is passed and only the
                        ' sync store is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKDataPointViewModelCollection Then
                            LKDataPointViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        Await UpdateLKDataAsync(DataPointProxy, LKDataPointViewModelCollection)
                        If LKDataPointViewModelCollection IsNot Nothing Then LKDataPointViewModelCollection.RefreshLookupList()
                        Dim DataPointEventProxy As New DataPointEventProxy(UseMaster, False)
                        ' Each listed event with a loaded model pushes its own changes to the sync
                        ' store through one shared event proxy.
                        For Each DataPointEvent In DataPointEventViewModelCollection.VmFilteredList
                            If DataPointEvent.ItemModel IsNot Nothing Then Await DataPointEvent.UpdateLKDataAsync(DataPointEventProxy)
                        Next
                        DataPointEventViewModelCollection.RefreshDependantList()
                        RaisePropertyChanged("LKViewModel")
                        ' Changes are accepted last, after UpdateLKDataAsync and the event loop
                        ' have branched on the WasAdded, WasModified and WasDeleted state of the
                        ' models.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        If ReplyContext.Success Then
            ' Also runs when nothing needed saving, as long as the earlier steps succeeded.
            ReplyContext = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return ReplyContext
    End Function
#End Region

#Region "LK Data Management"
    'Maintain Data in other lookups linked by calculations and triggers to this models data
    'Call this routine if Parent needs to update is lookup detail data
    Public Async Function UpdateLKDataAsync(DataPointProxy As DataPointProxy, LKDataPointViewModelCollection As LKDataPointViewModelCollection) As Task
        'maintain data point
        If ItemModel.WasAddedOrModified Then
            Dim DataPointModel As DataPointModel
            ' The sync copy is a new model built from this view model's properties, which read
            ' ItemModel, so the proxy receives the current field values including Archive.
            Dim NewDataPointModel As New DataPointModel With {.DataPoint = DataPoint, .DataPointDsc = DataPointDsc, .Campaign = Campaign, .Award = Award, .RecordRepeats = RecordRepeats, .Archive = Archive}
            DataPointModel = NewDataPointModel
            Await DataPointProxy.UpdateDataPointToSyncAsync(True, DataPointModel)
            'maintain LKData
            If LKDataPointViewModelCollection IsNot Nothing Then
                ' Re-reads the lookup row by key after the update, so the displayed list gets the
                ' server's version of the row rather than local values.
                Dim Reply = Await DataPointProxy.DataPointLookupItemAsync(DataPoint)
                If Reply.Success AndAlso Reply.Model IsNot Nothing Then
                    Dim Model = Reply.Model
                    If ItemModel.WasAdded Then
                        'Get the Currently displayed LKDataPointViewModel collection
                        'add the new model to the displayed collection
                        If LKDataPointViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewViewModel As New LKDataPointViewModel With {.LKDataPointModel = Model}
                            LKDataPointViewModelCollection.VMLK.Add(NewViewModel)
                            Await LKDataPointViewModelCollection.SetCurrentLKViewModelAsync(NewViewModel)
                        End If
                    Else
                        ' For a modified record, the matching row is found by ID and its model is
                        ' replaced in place; nothing is added when the ID is not in the list.
                        If LKDataPointViewModelCollection IsNot Nothing AndAlso LKDataPointViewModelCollection.VMLK IsNot Nothing Then
                            Dim ViewModel As LKDataPointViewModel
                            ViewModel = (From DataPoint In LKDataPointViewModelCollection.VMLK Where DataPoint.ID = Me.DataPoint).FirstOrDefault
                            If ViewModel IsNot Nothing Then
                                ViewModel.LKDataPointModel = Model
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' For a deleted record, the lookup row is removed first. The current selection is then
            ' cleared when the filtered list is empty, or reset to index -1 otherwise, and only
            ' after that is the delete sent to the sync store.
            Dim ViewModel As LKDataPointViewModel = Nothing
            If LKDataPointViewModelCollection IsNot Nothing Then
                ViewModel = (From DataPoint In LKDataPointViewModelCollection.VMLK Where DataPoint.ID = Me.DataPoint).FirstOrDefault
                Dim M = If(ViewModel Is Nothing, Nothing, ViewModel.LKDataPointModel)
                LKDataPointViewModelCollection.VMLK.Remove(ViewModel)
                If LKDataPointViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKDataPointViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKDataPointViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            Await DataPointProxy.DeleteDataPointToSyncAsync(True, DataPoint)
        End If
    End Function

    ''' <summary>
    ''' Does the same sync-store maintenance as the overload above, for callers with no lookup list
    ''' to keep in step; a record that is neither added, modified nor deleted sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DataPointProxy As DataPointProxy) As Task
        'maintain data point
        If ItemModel.WasAddedOrModified Then
            Dim DataPointModel As DataPointModel
            Dim NewDataPointModel As New DataPointModel With {.DataPoint = DataPoint, .DataPointDsc = DataPointDsc, .Campaign = Campaign, .Award = Award, .RecordRepeats = RecordRepeats, .Archive = Archive}
            DataPointModel = NewDataPointModel
            Await DataPointProxy.UpdateDataPointToSyncAsync(True, DataPointModel)
        ElseIf ItemModel.WasDeleted Then
            Await DataPointProxy.DeleteDataPointToSyncAsync(True, DataPoint)
        End If
    End Function
#End Region
#Region "GetLookupLists Virtuals"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' LookupsLoaded is set before the await, so a second call made while the first is
            ' still fetching does not start another fetch.
            LookupsLoaded = True
            Dim ServerReply As ServerLKModelListReplyContext(Of LKCampaignModel) = Await New CampaignProxy(UseMaster, False).CampaignLookupAsync("").ConfigureAwait(False)
            Dim ViewModelList As New List(Of LKCampaignViewModel)
            If ServerReply.Success Then
                For Each Item As LKCampaignModel In ServerReply.ModelList
                    ViewModelList.Add(New LKCampaignViewModel With {.LKCampaignModel = Item})
                Next
                CampaignLK = ViewModelList
            Else
                ' A failed reply still leaves CampaignLK as an empty list rather than Nothing, so
                ' AvailableCampaignLK returns a filtered empty list after any load attempt.
                CampaignLK = New List(Of LKCampaignViewModel)
            End If
            ' Notifies bindings that depend on the campaign list so they re-read it now that it is
            ' filled.
            RaisePropertyChanged("AvailableCampaignLK")
            RaisePropertyChanged("Campaign_DisplayName")

        End If
        ' LoadLookupsCompletedAsync runs on every call, including repeat calls after the lookups
        ' are already loaded, and the function returns True on every path.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function
#End Region
End Class
