' Shows one VisionWorkflow record card. The key and description properties read from ItemModel
' when a full record is loaded, and fall back to the lookup row in LKVisionWorkflowViewModel when
' it is not. Each of these properties has matching label, visibility and tooltip properties that
' user code can override. GetItemAsync loads the lookups, runs BeforeGetItem and fetches the model
' through VisionWorkflowProxy; when bit 1 of IncludeDependantsMask is set it also fills the child
' VisionWorkflowItemViewModelCollection. SaveDataAsync writes only an added, modified or deleted
' model, then copies the change into the sync tables and into any matching lookup collection
' before accepting changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class VisionWorkflowViewModel
    Inherits RecordCardBaseViewModel(Of VisionWorkflowModel)
    <VSEditor("tblVisionWorkflow", "VisionWorkflow")>
    Public Property VisionWorkflow As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded record wins over the lookup row. With neither one present, the Guid default
            ' (Nothing) is returned.
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflow
            ElseIf LKVisionWorkflowViewModel IsNot Nothing Then
                ' In lookup-only mode the key comes from the lookup row's "ID" column, so it stays
                ' readable before GetItemAsync has run.
                Return LKVisionWorkflowViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Assignments are dropped silently when no full record is loaded, so SetRecordID does
            ' nothing in lookup-only mode.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.VisionWorkflow
                If ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then RaisePropertyChanged("VisionWorkflow")
                ' PropertyModified runs even when ChangePropertyValue reports no change, and it
                ' receives the value captured before the assignment.
                PropertyModified("VisionWorkflow", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim DisplayText = ""
            ' User code can supply the label through the ByRef DisplayText. Only when it declines
            ' is the language resource used, with "Vision Workflow" as the fallback.
            If UserGetLabelDsc("VisionWorkflow", DisplayText) Then Return DisplayText
            Return XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code decides the result. Any value outside the
            ' three handled cases hides the field.
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user decision the key field is shown in every view mode, because all
                    ' three branches return True.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_ToolTip As String
        Get
            Dim TooltipText = UserDefinedToolTip("VisionWorkflow")
            ' In VB, comparing with "" is also true for Nothing, so a missing user tooltip falls
            ' back to the resource text.
            If TooltipText = "" Then TooltipText = XperiosLanguage.GetLanguageString("VisionWorkflow_ToolTip", "Enter Vision Workflow")
            Return TooltipText
        End Get
    End Property
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VisionWorkflowDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowDsc
            ElseIf LKVisionWorkflowViewModel IsNot Nothing Then
                Return LKVisionWorkflowViewModel.GetValue(Of String)("VisionWorkflowDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment, for example from a cleared binding, is ignored and leaves the
            ' stored description unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.VisionWorkflowDsc
                If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") Then RaisePropertyChanged("VisionWorkflowDsc")
                PropertyModified("VisionWorkflowDsc", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim DisplayText = ""
            If UserGetLabelDsc("VisionWorkflowDsc", DisplayText) Then Return DisplayText
            Return XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty description hides the field. Because VB treats
                            ' Nothing as equal to "", a description that is Nothing hides it too.
                            If VisionWorkflowDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
        Get
            Dim TooltipText = UserDefinedToolTip("VisionWorkflowDsc")
            If TooltipText = "" Then TooltipText = XperiosLanguage.GetLanguageString("VisionWorkflowDsc_ToolTip", "Enter Vision Workflow")
            Return TooltipText
        End Get
    End Property


    Public ReadOnly Property AbbrvDsc As String
        Get
            ' A design surface gets fixed sample text instead of calling GetAbbrv.
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim Abbrv = GetAbbrv()
            ' Order of sources: the user override from GetAbbrv, then the lookup row's
            ' abbreviation, then an abbreviation derived from DisplayName. Without a lookup row,
            ' DisplayName itself falls back to the description.
            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim DispName = GetDisplayName()
            ' Example: GetDisplayName returns "", there is no lookup row, the description is
            ' Nothing and ItemModel.IsAdded is True, so the card title becomes "Adding New
            ' Record".
            If DispName = "" Then
                If LKViewModel Is Nothing Then
                    DispName = If(VisionWorkflowDsc Is Nothing, "", VisionWorkflowDsc)
                    If DispName = "" AndAlso ItemModel IsNot Nothing Then
                        If ItemModel.IsAdded Then DispName = "Adding New Record"
                    End If
                Else
                    DispName = LKViewModel.DisplayName
                End If
            End If
            Return DispName
        End Get
    End Property
    Public Property VisionWorkflowItemViewModelCollection As VisionWorkflowItemViewModelCollection

    Public Property CurrentVisionWorkflowItemViewModel As VisionWorkflowItemViewModel
        Get
            ' This delegates to the child collection, which is only assigned in
            ' DefineDependantViewModels. Reading or setting it before then dereferences Nothing.
            Return VisionWorkflowItemViewModelCollection.CurrentListViewModel
        End Get
        Set(value As VisionWorkflowItemViewModel)
            ' An empty property name goes to ChangePropertyValue. The notification uses this
            ' wrapper's name, so bindings to the wrapper refresh.
            If ChangePropertyValue(VisionWorkflowItemViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentVisionWorkflowItemViewModel")
        End Set
    End Property



    Public ReadOnly Property LKVisionWorkflowViewModel As LKVisionWorkflowViewModel
        Get
            ' LKViewModel is the base class's lookup row, exposed under its concrete type. It is
            ' Nothing until GetLookupItemAsync or a caller sets it.
            Return LKViewModel
        End Get
    End Property
    Private Property ParentExtractViewModel As VisionWorkflowViewModel
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Root, parent and the ComplexViewModel flag must be in place before InitialiseViewModel runs,
    ''' because initialisation builds on them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' The children get this card as their parent and share its root view model, so their
        ' changes belong to the same record tree.
        VisionWorkflowItemViewModelCollection = New VisionWorkflowItemViewModelCollection(RootViewModel, Me, True)
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Dim RetVal As Boolean = True

        ' Clearing the child collection here keeps children of a previously loaded record from
        ' being shown against new lookups. The function always reports success.
        VisionWorkflowItemViewModelCollection.ClearCollection(True)
        Return RetVal
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub


    Protected Overrides Sub ClearDependencyLists()
        VisionWorkflowItemViewModelCollection.ClearCollection(True)
    End Sub


    Public Function AddVisionWorkflowItem() As VisionWorkflowItemViewModel
        ' The new child model is created through ItemModel first, so it belongs to this record's
        ' model before a view model wraps it.
        Dim NewItemModel = ItemModel.AddVisionWorkflowItem()
        Dim AddNewItemModel = New VisionWorkflowItemViewModel(VisionWorkflowItemViewModelCollection, True, NewItemModel, Nothing, False)
        Modified = True
        ' The card is flagged Modified so a save is offered. The refresh positions the collection
        ' on its last entry, which is where the newly added item lands.
        VisionWorkflowItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return AddNewItemModel
    End Function

#Region "Override Functions"
    Public Overrides Sub SetRecordID(ID As Guid)
        ' The ID goes through the VisionWorkflow property setter, so change notification and
        ' PropertyModified apply.
        VisionWorkflow = ID
    End Sub


#End Region

#Region "Lookup Tables"
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            ' Available lists are Nothing only before the lookups are first loaded. After a failed
            ' load they hold empty lists, and FilterLookup then filters an empty list.
            If TortenixFormLK Is Nothing Then Return Nothing
            Return FilterLookup("TortenixForm", TortenixFormLK)
        End Get
    End Property
    Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
    Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
        Get
            If VisionObservationLK Is Nothing Then Return Nothing
            Return FilterLookup("VisionObservation", VisionObservationLK)
        End Get
    End Property
#End Region


#Region "Database Access Commands"
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Storing ID first lets the parameterless overload read it when it builds the proxy
        ' request.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no refresh is needed, a fresh ServerReplyContext is returned and nothing is
        ' reloaded.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        '1. Load any pre-requisite lookups
        LookupsLoaded = Await LoadLookupsAsync()
        '2. Run any preprocessing user code
        BeforeGetItem()
        '3. Load the main item
        Dim ServerReply = Await (New VisionWorkflowProxy(UseMaster, False)).GetVisionWorkflowModelAsync(ID, Me.IncludeDependantsMask)
        If ServerReply.Success = True Then
            ' A successful call with no model means the ID does not exist. It is turned into a
            ' failure with an explanatory error so callers do not treat Nothing as a record.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext(String.Format("VisionWorkflow with ID {0} not found", ID), "", "")
                Return ServerReply.ToServerReplyContext
            Else
                ItemModel = ServerReply.Model
            End If

            ' Linked tables and AfterGetItemAsync run only after ItemModel is set. Modified is
            ' cleared last so loading itself does not count as an edit.
            await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False

        End If
        Return ServerReply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' A lookup row that already exists is kept. A second call returns an empty reply without
        ' contacting the server.
        If LKViewModel Is Nothing Then
            Using Proxy = New VisionWorkflowProxy(UseMaster, False)
                Dim ServerReply = Await Proxy.VisionWorkflowLookupItemAsync(ID)
                If ServerReply.Success Then
                    ' The lookup lists are loaded only when the row was fetched successfully, so a
                    ' failed fetch leaves LKViewModel as Nothing.
                    LKViewModel = New LKVisionWorkflowViewModel() With {.LKVisionWorkflowModel = ServerReply.Model}
                    await LoadLookupsAsync()
                End If
                Return ServerReply
            End Using
        End If
        Return New ServerReplyContext
    End Function

    Protected Overrides async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bit 1 selects the child items. Example: a mask of 3 gives 3 And 1 = 1 and the items
        ' load; a mask of 2 gives 0 and they are skipped.
        If (IncludeDependantsMask And 1) Then
            ' The children are built from the VisionWorkflowItemModels already in ItemModel, so no
            ' extra server call is made here. The refresh keeps the current child selected.
            Await VisionWorkflowItemViewModelCollection.LoadDependantListAsync(ItemModel.VisionWorkflowItemModels)
            VisionWorkflowItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If
        Return await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReply = Await BeforeUpdateProcessUserCodeAsync()
        ' The pre-processing hook can cancel the whole save. An unchanged model skips the block
        ' below but still reaches the post-processing hook at the end.
        If ServerReply.Success = False Then Return ServerReply
        Dim proxy = New VisionWorkflowProxy(UseMaster, False)
        If ItemModel.IsAddedOrModifiedOrDeleted Then
            ServerReply = Await BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
            ' UpdateStages is raised before the server call and UpdateProgress after it, so a
            ' progress display can count the server write.
            UpdateStages += 1
            ServerReply = Await proxy.UpdateVisionWorkflowModelAsync(ItemModel)
            UpdateProgress += 1
            If ServerReply.Success = False Then Return ServerReply
            ServerReply = Await AfterUpdateUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
            Modified = False
            Dim LKViewModelCollection As LKVisionWorkflowViewModelCollection = Nothing
            ' The console's lookup list is used only when it holds VisionWorkflow lookups.
            ' Otherwise Nothing is passed on, and only the sync tables are updated.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKVisionWorkflowViewModelCollection Then
                LKViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
            End If
            ' This runs before AcceptAllChanges at the end of the block, so the WasAdded,
            ' WasModified and WasDeleted checks inside it still describe this save.
            Await UpdateLKDataAsync(proxy, LKViewModelCollection)
            If LKViewModelCollection IsNot Nothing Then LKViewModelCollection.RefreshLookupList()
            Dim VisionWorkflowItemProxy = New VisionWorkflowItemProxy(UseMaster, False)

            ' Each child shown in the filtered list that has a model pushes its own lookup and
            ' sync change with one shared item proxy.
            For Each modelItem In VisionWorkflowItemViewModelCollection.VmFilteredList
                If modelItem.ItemModel IsNot Nothing Then
                    Await modelItem.UpdateLKDataAsync(VisionWorkflowItemProxy)
                End If
            Next
            VisionWorkflowItemViewModelCollection.RefreshDependantList()
            RaisePropertyChanged("LKViewModel")
            ItemModel.AcceptAllChanges()
        End If

        If ServerReply.Success = False Then Return ServerReply
        ServerReply = Await AfterUpdateProcessUserCodeAsync()
        Return ServerReply

    End Function

    ''' <summary>
    ''' Besides writing the sync table, this overload keeps an open lookup collection in step with
    ''' the saved record: it adds, updates or removes the matching lookup row.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(VisionWorkflowProxy As VisionWorkflowProxy, LKVisionWorkflowViewModelCollection As LKVisionWorkflowViewModelCollection) As Task
        Dim ServerReply As ServerReplyContext

        If ItemModel.WasAddedOrModified Then 'It has been modified it may have an LKVwersion
            ' Only the key, description and Archive are copied into a new model, so the sync
            ' update carries just the lookup-level fields.
            Dim model As New VisionWorkflowModel With {.VisionWorkflow = VisionWorkflow, .VisionWorkflowDsc = VisionWorkflowDsc, .Archive = Archive}
                ServerReply = Await VisionWorkflowProxy.UpdateVisionWorkflowToSyncAsync(True, model)
            If LKVisionWorkflowViewModelCollection IsNot Nothing Then
                ' The lookup row is read back from the server instead of being built locally, so
                ' the list shows whatever the server derives for it.
                Dim ServerModelReply = Await VisionWorkflowProxy.VisionWorkflowLookupItemAsync(VisionWorkflow)
                If ServerModelReply.Success AndAlso ServerModelReply.Model IsNot Nothing Then
                    Dim LKVisionWorkflowModel = ServerModelReply.Model
                    ' A new record is appended to VMLK and made current. An existing one has its
                    ' row's model replaced in place, matched by ID.
                    If ItemModel.WasAdded Then
                        If LKVisionWorkflowViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim LKVisionWorkflowViewModel As New LKVisionWorkflowViewModel With {.LKVisionWorkflowModel = LKVisionWorkflowModel}
                        LKVisionWorkflowViewModelCollection.VMLK.Add(LKVisionWorkflowViewModel)
                        Await LKVisionWorkflowViewModelCollection.SetCurrentLKViewModelAsync(LKVisionWorkflowViewModel)
                    Else
                        If LKVisionWorkflowViewModelCollection Is Nothing Then Exit Function
                        If LKVisionWorkflowViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim LKVisionWorkflowViewModel = LKVisionWorkflowViewModelCollection.VMLK.Where(Function(x) x.ID = VisionWorkflow).FirstOrDefault
                        If LKVisionWorkflowViewModel IsNot Nothing Then
                            LKVisionWorkflowViewModel.LKVisionWorkflowModel = LKVisionWorkflowModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKVisionWorkflowViewModel As LKVisionWorkflowViewModel = Nothing
            If LKVisionWorkflowViewModelCollection IsNot Nothing AndAlso LKVisionWorkflowViewModelCollection.VMLK IsNot Nothing Then
                LKVisionWorkflowViewModel = LKVisionWorkflowViewModelCollection.VMLK.Where(Function(x) x.ID = VisionWorkflow).FirstOrDefault
                Dim LKVisionWorkflowModel = If(LKVisionWorkflowViewModel Is Nothing, Nothing, LKVisionWorkflowViewModel.LKVisionWorkflowModel)
                ' The row is removed before the current selection is reset: with nothing left in
                ' the filtered list the current row is cleared, otherwise SetSelectedAsync(-1) is
                ' used.
                LKVisionWorkflowViewModelCollection.VMLK.Remove(LKVisionWorkflowViewModel)
                If LKVisionWorkflowViewModelCollection.VMFilteredLK.Count = 0 Then
                    await LKVisionWorkflowViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKVisionWorkflowViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync delete is sent whether or not a lookup collection was available.
            ServerReply = Await VisionWorkflowProxy.DeleteVisionWorkflowToSyncAsync(True, VisionWorkflow)
        End If
    End Function

    ''' <summary>
    ''' This lighter overload only writes the sync tables, with the same reduced model. It does not
    ''' touch any lookup collection.
    ''' </summary>
    Public Async function UpdateLKDataAsync(VisionWorkflowProxy As VisionWorkflowProxy) As Task
        If ItemModel.WasAddedOrModified Then 'It has been modified it may have an LKVersion
            Dim model As New VisionWorkflowModel With {.VisionWorkflow = VisionWorkflow, .VisionWorkflowDsc = VisionWorkflowDsc, .Archive = Archive}
                Dim ServerReply = Await VisionWorkflowProxy.UpdateVisionWorkflowToSyncAsync(True, model)
        ElseIf ItemModel.WasDeleted Then
            Dim ServerReply = Await VisionWorkflowProxy.DeleteVisionWorkflowToSyncAsync(True, VisionWorkflow)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True ' Do this here as theses will be loaded in other threads.
            ' ConfigureAwait(False) lets the work after each await run off the caller's context,
            ' so the RaisePropertyChanged calls below may be raised from a pool thread.
            Dim TortenixFormModelList = Await (New TortenixFormProxy(UseMaster, False)).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim TortenixFormList As New List(Of LKTortenixFormViewModel)
            If TortenixFormModelList.Success Then
                For Each LKModel In TortenixFormModelList.ModelList
                    TortenixFormList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKModel})
                Next
                TortenixFormLK = TortenixFormList
            Else
                ' A failed lookup call leaves an empty list rather than Nothing, so the Available
                ' properties return a list from then on.
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged("AvailableTortenixFormLK")
            Dim VisionObservationModelList = Await (New VisionObservationProxy(UseMaster, False)).VisionObservationLookupAsync("").ConfigureAwait(False)
            Dim VisionObservationList As New List(Of LKVisionObservationViewModel)
            If VisionObservationModelList.Success Then
                For Each LKModel In VisionObservationModelList.ModelList
                    VisionObservationList.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = LKModel})
                Next
                VisionObservationLK = VisionObservationList
            Else
                VisionObservationLK = New List(Of LKVisionObservationViewModel)
            End If
            RaisePropertyChanged("AvailableVisionObservationLK")
        End If
        ' LoadLookupsCompletedAsync runs on every call, even when the lookups were already loaded.
        ' The function always returns True.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
