' Backs a record card for one resource location record: its key and description are exposed for
' binding, each with label, visibility and tooltip companions that ask user customisation hooks
' first and fall back to defaults. The value getters read from ItemModel once a full record is
' loaded and otherwise from the lookup view model, so a card can show lookup data before GetItem
' runs. GetItem loads the full model through the data proxy, and GetLookupItem loads only the
' lookup row. Save writes changes through the proxy, then UpdateLKData mirrors them into the sync
' store and the shared lookup collection. Design-mode branches and a shared design-time instance
' supply placeholder data.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Public Class ResourceLocationViewModel
    Inherits RecordCardBaseViewModel(Of Models.ResourceLocationModel)
#Region "Public Properties"

    <Core.VSEditor("tblResourceLocation",
         "ResourceLocation")>
    Public Property ResourceLocation As Guid
        Get
            ' In the designer a fixed GUID is returned so bindings render without any loaded
            ' record or proxy call.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The full record wins over the lookup row, which is read by its "ID" field only when
            ' no ItemModel has been loaded yet.
            If Me.ItemModel IsNot Nothing Then Return ItemModel.ResourceLocation
            If Me.LKResourceLocationViewModel IsNot Nothing Then Return Me.LKResourceLocationViewModel.GetValue(Of Guid)("ID")
            ' With neither source present, Nothing converts to the default value of the Guid value
            ' type.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue writes the model, so
            ' PropertyModified receives the pre-change key.
            Dim oldValue As Guid = ItemModel.ResourceLocation
            If ChangePropertyValue(ItemModel.ResourceLocation, value, "ResourceLocation") Then
                RaisePropertyChanged("ResourceLocation")
            End If
            ' PropertyModified is called even when ChangePropertyValue reports no change.
            PropertyModified("ResourceLocation", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceLocation_Label As String
        Get
            Dim txt As String = ""
            ' When UserGetLabelDsc reports a user-defined label, txt is returned as it came back;
            ' otherwise the text resource lookup supplies "Resource Location" as its fallback.
            Dim hasLabel As Boolean = Me.UserGetLabelDsc("ResourceLocation", txt)
            If hasLabel = False Then txt = EnsembleViewModel.GetTextString("ResourceLocation", "Resource Location")
            Return txt
        End Get
    End Property

    Public ReadOnly Property ResourceLocation_Visible As Boolean
        Get
            ' The user hook decides first; under SystemDefault the key is shown in every view
            ' mode, since both branches below return True.
            Select Case Me.UserCodeCheckVisibility("ResourceLocation")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.SystemDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.CollectionDisplay Then Return True
                    Return True
            End Select
            ' Any value not matched by the three cases hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceLocation_ToolTip As String
        Get
            Dim hint As String = Me.UserDefinedToolTip("ResourceLocation")
            ' An empty user tooltip falls back to the generic entry hint.
            If hint = "" Then hint = "Enter ResourceLocation"
            Return hint
        End Get
    End Property

    <Core.VSEditor("tblResourceLocation",
         "ResourceLocationDsc",
        MaxLength:=50)>
    Public Property ResourceLocationDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ResourceLocationDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.ResourceLocationDsc
            If Me.LKResourceLocationViewModel IsNot Nothing Then Return Me.LKResourceLocationViewModel.GetValue(Of String)("ResourceLocationDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so bindings cannot clear the description to
            ' Nothing; an empty string still goes through and is tracked.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ResourceLocationDsc
            If ChangePropertyValue(ItemModel.ResourceLocationDsc, value, "ResourceLocationDsc") Then
                RaisePropertyChanged("ResourceLocationDsc")
            End If
            PropertyModified("ResourceLocationDsc", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceLocationDsc_Label As String
        Get
            Dim txt As String = ""
            Dim hasLabel As Boolean = Me.UserGetLabelDsc("ResourceLocationDsc", txt)
            If hasLabel = False Then txt = EnsembleViewModel.GetTextString("ResourceLocationDsc", "Resource Location")
            Return txt
        End Get
    End Property

    Public ReadOnly Property ResourceLocationDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceLocationDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.SystemDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.CollectionDisplay Then
                        ' In a collection display an empty description is hidden; VB string
                        ' equality treats Nothing as equal to "", so a missing description is
                        ' hidden as well.
                        If Me.ResourceLocationDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceLocationDsc_ToolTip As String
        Get
            Dim hint As String = Me.UserDefinedToolTip("ResourceLocationDsc")
            If hint = "" Then hint = "Enter ResourceLocationDsc"
            Return hint
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            ' The abbreviation chain is: a custom value from GetAbbrv, then the lookup view
            ' model's abbreviation, then an abbreviation derived from DisplayName.
            Dim str As String = GetAbbrv()
            If str = "" Then
                If Me.LKViewModel Is Nothing Then
                    str = Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    str = Me.LKViewModel.AbbrvDsc
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Dim str As String = GetDisplayName()
            If str = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' IIf maps a Nothing description to "" so the empty check below covers both.
                    str = Core.CoreFunctions.IIf(Me.ResourceLocationDsc Is Nothing, "", Me.ResourceLocationDsc)
                    ' A newly added record with no description yet shows "Adding New Record"
                    ' instead of a blank title.
                    If str = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then
                        str = "Adding New Record"
                    End If
                Else
                    str = Me.LKViewModel.DisplayName
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins; zero or a negative value falls back to 800.
            If Me.UserGetFormWidth > 0 Then Return Me.UserGetFormWidth
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth: for example, a user height of 0 yields 300.
            If Me.UserGetFormHeight > 0 Then Return Me.UserGetFormHeight
            Return 300
        End Get
    End Property

#End Region

#Region "LK Binding"
    'To use as combobox or combogrid, expose ObservableCollection of ILKxxxViewModel type here
    Private Property vmLK As ObservableCollection(Of ILKResourceLocationViewModel)

    'The "single list" control will bind here
    Public ReadOnly Property LKResourceLocationViewModel As LKResourceLocationViewModel
        Get
            ' Exposes the base lookup view model under its typed name; the property getters above
            ' read lookup fields through it when ItemModel is absent.
            Return Me.LKViewModel
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Parameterless form used by the design-time instance, which leaves all parent references
    ''' unset.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' When no separate ViewModel is passed, the parent record card also serves as ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ViewModel As Core.ViewModels.ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

#End Region

#Region "Friend Methods"
#Region "Protected Methods"

#Region "Set/Load/ValidateLookupData"

    ''' <summary>
    ''' This record has no lookup fields of its own, so setting them always succeeds.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim bSuccess As Boolean
        bSuccess = True
        Return bSuccess
    End Function

    ''' <summary>
    ''' No dependent lists exist to clear for this record.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Called by GetItem after ItemModel is assigned; there are no linked tables to load here.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

#End Region

#End Region
#End Region

    ''' <summary>
    ''' Routing through the ResourceLocation setter means the new key goes through
    ''' ChangePropertyValue and PropertyModified like any edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        Me.ResourceLocation = ID 'The Public property that matches the primary key name of the associated table
    End Sub

    ''' <summary>
    ''' Builds a fresh instance per call, with empty record and lookup models, so designer bindings
    ''' resolve without a server.
    ''' </summary>
    Public Shared ReadOnly Property ResourceLocationViewModel_DesignMode As ResourceLocationViewModel
        Get
            Dim vm As New ResourceLocationViewModel
            Dim m As New Models.ResourceLocationModel
            Dim i As New LKResourceLocationViewModel
            Dim LK As New Models.LKResourceLocationModel
            vm.ItemModel = m
            i.LKResourceLocationModel = LK
            vm.LKViewModel = i
            Return vm
        End Get
    End Property

#Region "Update and Server Sync for dependent models"
#Region "Initialize Dependencies for UpdateItem"

#Region "Set Dependencies for UpdateItem"

#End Region

#Region "UpdateLKData"
    'Create a UpdateLkData for the parent table.
    Public Overloads Async Function UpdateLKData(ByVal ResourceLocationProxy As DataProxy.ResourceLocationProxy, ByVal LKResourceLocationViewModelCollection As LKResourceLocationViewModelCollection) As Threading.Tasks.Task
        ' Added or modified records are pushed to the sync store; when a collection is supplied,
        ' the stored lookup row is then fetched and either appended (for a new record) or swapped
        ' into the matching entry (for an edit).
        If ItemModel.WasAddedOrModified Then
            Dim m As New Models.syncResourceLocationModel
            With m
                .ResourceLocation = Me.ResourceLocation
                .ResourceLocationDsc = Me.ResourceLocationDsc
                .Archive = Me.Archive
            End With
            'Update the associated record in 2020 Sync - updating the Client Sync Timestamp and Code
            Await ResourceLocationProxy.UpdateResourceLocationToSyncAsync(True, m, False)
            If LKResourceLocationViewModelCollection IsNot Nothing Then
                ' The lookup row is read back after the sync update, so the collection reflects
                ' what the lookup query now returns rather than the local fields.
                Dim ln As Models.ServerLKModelReplyContext(Of Models.LKResourceLocationModel) = Await ResourceLocationProxy.ResourceLocationLookupItemAsync(Me.ResourceLocation, False)
                If ln.Success = True AndAlso ln.Model IsNot Nothing Then
                    Dim lkm As Models.LKResourceLocationModel = ln.Model
                    If ItemModel.WasAdded Then
                        If LKResourceLocationViewModelCollection.vmLK IsNot Nothing Then
                            LKResourceLocationViewModelCollection.vmLK.Add(New LKResourceLocationViewModel With {.LKResourceLocationModel = lkm})
                        End If
                    Else
                        ' Entries are matched by ID against the current key; if no entry matches,
                        ' nothing is replaced.
                        Dim lk As LKResourceLocationViewModel = (From b As LKResourceLocationViewModel In LKResourceLocationViewModelCollection.vmLK Where b.ID = Me.ResourceLocation).FirstOrDefault
                        If lk IsNot Nothing Then
                            lk.LKResourceLocationModel = lkm
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim lkDel As LKResourceLocationViewModel = Nothing
            Dim lkdm As Models.LKResourceLocationModel = Nothing
            If LKResourceLocationViewModelCollection IsNot Nothing Then
                ' For a delete, the matching lookup entry is removed from the collection first,
                ' and then the record is deleted from the sync store whether or not an entry was
                ' found.
                lkDel = (From b As LKResourceLocationViewModel In LKResourceLocationViewModelCollection.vmLK Where b.ID = Me.ResourceLocation).FirstOrDefault
                If lkDel IsNot Nothing Then
                    lkdm = lkDel.LKResourceLocationModel
                    LKResourceLocationViewModelCollection.vmLK.Remove(lkDel)
                End If
            End If
            'When a lookup is deleted from the main database it must also be deleted from the 2020 Sync database
            Await ResourceLocationProxy.DeleteResourceLocationToSyncAsync(True, Me.ResourceLocation, False)
        End If
    End Function

    ''' <summary>
    ''' Same sync-store update and delete as the overload above, without any lookup-collection
    ''' maintenance.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ByVal ResourceLocationProxy As DataProxy.ResourceLocationProxy) As Threading.Tasks.Task
        If ItemModel.WasAddedOrModified Then
            Dim m As New Models.syncResourceLocationModel
            With m
                .ResourceLocation = Me.ResourceLocation
                .ResourceLocationDsc = Me.ResourceLocationDsc
                .Archive = Me.Archive
            End With
            Await ResourceLocationProxy.UpdateResourceLocationToSyncAsync(True, m, False)
        ElseIf ItemModel.WasDeleted Then
            Await ResourceLocationProxy.DeleteResourceLocationToSyncAsync(True, Me.ResourceLocation, False)
        End If
    End Function

    Public Overrides Async Function GetItem(ID as Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Stores the key, then reuses the parameterless overload, which reads Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new reply is returned without lookups or a proxy call.
        If Me.UpdateRequired <> True Then Return New Tortenix.Xperios.Core.ServerReplyContext
        ' Lookups are loaded before the record fetch, so they are ready when AfterGetItem runs.
        Me.LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim proxy As New DataProxy.ResourceLocationProxy
        Dim lr As Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ResourceLocationModel) = Await proxy.GetResourceLocationAsync(Me.ID, False)
        ' A successful reply with no model is rewritten as a failure carrying a not-found message,
        ' so callers get a missing record as an error rather than a null model.
        If lr.Success = True AndAlso (lr.Model Is Nothing) Then
            lr.ResultInformation = ""
            lr.Success = False
            lr.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"ResourceLocation with ID {Me.ID} not found", "", "")
            Return lr.ToServerReplyContext
        End If
        If lr.Success Then
            Me.ItemModel = lr.Model
            LoadLinkedTables()
            AfterGetItem()
            ' All bindings are refreshed after the model swap, and Modified is reset afterwards so
            ' the fresh load does not count as a user edit.
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If
        Return lr.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' An existing lookup view model short-circuits the fetch and returns a new reply.
        If Me.LKViewModel IsNot Nothing Then Return New Tortenix.Xperios.Core.ServerReplyContext()
        Using proxy As New DataProxy.ResourceLocationProxy()
            Dim LookupItem As Tortenix.Models.ServerLKModelReplyContext(Of Models.LKResourceLocationModel) = Await proxy.ResourceLocationLookupItemAsync(Me.ID, False)
            If LookupItem.Success Then
                Me.LKViewModel = New LKResourceLocationViewModel With {.LKResourceLocationModel = LookupItem.Model}
                ' Lookups load only after a successful fetch; a failed reply is returned
                ' unchanged.
                Await LoadLookups()
            End If
            Return LookupItem
        End Using

    End Function

#End Region

#End Region
#End Region
    Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' OKToSave gates the whole save, and a failing response is returned before any
        ' screen-update state begins.
        Dim response As Tortenix.Xperios.Core.ServerReplyContext = Me.OKToSave()
        If response.Success = False Then Return response 'no need to update
        ' Paired with EndScreenUpdate below, which runs on every non-throwing path past this
        ' point, including failures of the user-code hooks or the proxy update.
        StartScreenUpdate("Updating " & Me.DisplayName, 0)
        response = Await Me.BeforeUpdateUserCode()
        If response.Success = True Then
            'You only update the dependent table that this view represents.
            Dim proxy As New DataProxy.ResourceLocationProxy
            'Step 1 is to update database using a dbproxy.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' UpdateStages is raised before the proxy call and UpdateProgress after it, so
                ' progress indicators see one stage for the database write.
                Me.UpdateStages += 1
                response = Await proxy.UpdateResourceLocationAsync(Me.ItemModel, False)
                Me.UpdateProgress += 1
                If response.Success = True Then
                    Dim LKVM As LKResourceLocationViewModelCollection = Nothing
                    ' The console's lookup collection is used only when it holds resource
                    ' locations; otherwise LKVM stays Nothing and UpdateLKData touches only the
                    ' sync store.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKResourceLocationViewModelCollection Then
                        LKVM = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    response = Await AfterUpdateUserCode()
                    If response.Success = True Then
                        ' AcceptAllChanges runs only after UpdateLKData, which branches on the
                        ' model's WasAddedOrModified and WasDeleted flags.
                        Me.Modified = False
                        Await UpdateLKData(proxy, LKVM)
                        If LKVM IsNot Nothing Then
                            LKVM.RefreshLookupList()
                        End If
                        ' Notifies bound comboboxes so they re-read the lookup view model after
                        ' the collection refresh.
                        Me.RaisePropertyChanged("LKViewModel") 'This ensures that the combobox or combogrid bound to LKViewModel, displays messages such as 'Updating', 'Loading', etc with the lookups.
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        Me.EndScreenUpdate()
        ' The response is the one from the last step that ran: OKToSave, BeforeUpdateUserCode, the
        ' proxy update or AfterUpdateUserCode.
        Return response
    End Function

    ''' <summary>
    ''' With no lookup lists to fetch, this marks lookups as loaded and completes immediately with
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
