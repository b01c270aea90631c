' A view model for one campaign record card. It exposes the campaign's ID and description to an
' editor, along with label, visibility and tooltip properties that first check user-defined
' overrides. GetItem fetches the CampaignModel through CampaignProxy, stores it in ItemModel and
' fills the child stage view models through LoadLinkedTables. Save sends changes back, then pushes
' a sync record and refreshes any campaign lookup list shown on the console. When no full model is
' loaded, the field getters fall back to the lookup view model. DefineDependantViewModels must run
' before SetLookupValues or ClearDependencyLists, because both use the stage collection without a
' null check.
Imports System.Threading.Tasks
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models.TortenixEnums

Public Class CampaignViewModel
    Inherits RecordCardBaseViewModel(Of CampaignModel)

#Region "Model Properties"
    ''' <summary>
    ''' The getter tries design mode (empty Guid), then ItemModel, then the lookup record's "ID"
    ''' field, and finally Guid.Empty. The setter reads ItemModel directly, so a full model must
    ''' already be loaded. It captures the old value before the change so that PropertyModified gets
    ''' the prior ID, and it calls PropertyModified even when the value did not change.
    ''' </summary>
    <VSEditor("tblCampaign", "Campaign")>
    Public Property Campaign As Guid
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Campaign
            If LKCampaignViewModel IsNot Nothing Then Return LKCampaignViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim oldCampaign As Guid = ItemModel.Campaign
            If Me.ChangePropertyValue(ItemModel.Campaign, value, NameOf(Campaign)) Then
                RaisePropertyChanged(NameOf(Campaign))
            End If
            PropertyModified(NameOf(Campaign), oldCampaign, True)
        End Set
    End Property
    ''' <summary>
    ''' A user-supplied label takes priority; otherwise the text is looked up by the property name
    ''' with "Campaign" as the default.
    ''' </summary>
    Public ReadOnly Property Campaign_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc(NameOf(Campaign), strValue) Then Return strValue
            Return EnsembleViewModel.GetTextString(NameOf(Campaign), "Campaign")
        End Get
    End Property
    ''' <summary>
    ''' User code can force the field hidden or visible. NoChange shows it in every view mode, and
    ''' any other result hides it.
    ''' </summary>
    Public ReadOnly Property Campaign_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Campaign))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Campaign_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(Campaign))
            If toolTip = "" Then toolTip = "Enter Campaign"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' The setter ignores Nothing, so the description can be emptied with "" but never set to
    ''' Nothing. Like Campaign, it dereferences ItemModel and reports PropertyModified with the old
    ''' value.
    ''' </summary>
    <VSEditor("tblCampaign", "CampaignDsc", MaxLength:=100)>
    Public Property CampaignDsc As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(CampaignDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.CampaignDsc
            If LKCampaignViewModel IsNot Nothing Then Return LKCampaignViewModel.GetValue(Of String)("CampaignDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            If Not value Is Nothing Then
                Dim oldCampaignDsc As String = ItemModel.CampaignDsc
                If Me.ChangePropertyValue(ItemModel.CampaignDsc, value, NameOf(CampaignDsc)) Then
                    RaisePropertyChanged(NameOf(CampaignDsc))
                End If
                PropertyModified(NameOf(CampaignDsc), oldCampaignDsc, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CampaignDsc_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc(NameOf(CampaignDsc), strValue) Then Return strValue
            Return EnsembleViewModel.GetTextString(NameOf(CampaignDsc), "Campaign")
        End Get
    End Property
    Public ReadOnly Property CampaignDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view mode an empty description hides the field. Because VB
                            ' string comparison treats Nothing as equal to "", a Nothing
                            ' description hides it too.
                            If CampaignDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CampaignDsc_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(CampaignDsc))
            If toolTip = "" Then toolTip = "Enter CampaignDsc"
            Return toolTip
        End Get
    End Property
#End Region
#Region "Computed Display"
    ''' <summary>
    ''' A custom abbreviation wins. Otherwise the lookup view model's abbreviation is used when one
    ''' exists, else an abbreviation built from DisplayName. Design mode shows the placeholder "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "AB"
            Dim strReturn As String = GetAbbrv()
            If strReturn = "" Then
                If LKViewModel Is Nothing Then
                    strReturn = GetAbbreviation(DisplayName)
                Else
                    Return LKViewModel.AbbrvDsc
                End If
            End If

            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Resolution order: a custom display name, then the lookup's DisplayName if a lookup exists,
    ''' then the description. For example, with no custom name, no lookup and a new model whose
    ''' description is Nothing, the result is "Adding New Record". An existing record with no
    ''' description yields "".
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim strReturn As String = GetDisplayName()
            If strReturn = "" Then
                If LKViewModel Is Nothing Then
                    strReturn = IIf(Me.CampaignDsc Is Nothing, "", Me.CampaignDsc)
                    If strReturn = "" Then
                        If Me.ItemModel IsNot Nothing Then
                            If Me.ItemModel.IsAdded = True Then
                                strReturn = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    Return LKViewModel.DisplayName
                End If
            End If
            Return strReturn
        End Get
    End Property
#End Region
#Region "Child ViewModels"
    ''' <summary>
    ''' Created by DefineDependantViewModels and filled from ItemModel.CampaignStageModels in
    ''' LoadLinkedTables.
    ''' </summary>
    Public Property CampaignStageViewModelCollection As CampaignStageViewModelCollection

#End Region
    ''' <summary>
    ''' Campaign stage selected
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CurrentCampaignStageViewModel As CampaignStageViewModel
    ''' <summary>
    ''' The change notification is raised only when ChangePropertyValue reports an actual change.
    ''' Assigning the same stage again therefore leaves bindings alone.
    ''' </summary>
    Public Property CurrentCampaignStageViewModel() As CampaignStageViewModel
        Get
            Return m_CurrentCampaignStageViewModel
        End Get
        Set(ByVal value As CampaignStageViewModel)
            If Me.ChangePropertyValue(m_CurrentCampaignStageViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentCampaignStageViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' A positive user-defined width overrides the default of 800. Zero or a negative value falls
    ''' back to the default.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800

            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as FormWidth, with a default height of 300.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300

            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKCampaignViewModel)
    ''' <summary>
    ''' Returns the base LKViewModel as the campaign lookup type, which the Campaign and CampaignDsc
    ''' getters fall back to.
    ''' </summary>
    Public ReadOnly Property LKCampaignViewModel As LKCampaignViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Parameterless constructor, used by CampaignViewModel_DesignMode to build a sample instance.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' When no separate view model is passed, the parent record card also serves as
    ''' ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub
    ''' <summary>
    ''' The collection receives this card as its parent record card and parent view model. Additions
    ''' and removals in its vmList are routed to LinkedTable_CollectionChanged.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        CampaignStageViewModelCollection = New CampaignStageViewModelCollection(Me, ParentContainerViewModel, Me, True)
        AddHandler CampaignStageViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub
    ''' <summary>
    ''' Always reports success. Its only work is to empty the stage collection.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        SetLookupValues = True
        CampaignStageViewModelCollection.ClearCollection()

    End Function
    Protected Overrides Sub ClearDependencyLists()
        CampaignStageViewModelCollection.ClearCollection()

    End Sub
    ''' <summary>
    ''' Needs ItemModel to be set. GetItem assigns it before calling this, so the stages always
    ''' reflect the model just loaded.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        If CampaignStageViewModelCollection IsNot Nothing Then CampaignStageViewModelCollection.LoadDependantList(ItemModel.CampaignStageModels)

    End Sub

    ''' <summary>
    ''' The stage model is created on the campaign's ItemModel first, so it belongs to the
    ''' campaign's stage models before the collection wraps it. The card is then marked modified.
    ''' </summary>
    Function AddCampaignStage() As CampaignStageViewModel
        Dim Campaign As CampaignStageModel = ItemModel.AddCampaignStage()
        AddCampaignStage = CampaignStageViewModelCollection.Add(Campaign)
        Modified = True

    End Function


    ''' <summary>
    ''' Goes through the Campaign setter, so it needs a loaded ItemModel and records the change via
    ''' PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Campaign = ID
    End Sub

    ''' <summary>
    ''' Supplies both an empty model and an empty lookup, so the sample instance has every source
    ''' the getters can read.
    ''' </summary>
    Public Shared ReadOnly Property CampaignViewModel_DesignMode As CampaignViewModel
        Get
            Dim Campaign As New CampaignViewModel
            Campaign.ItemModel = New CampaignModel()
            Dim lk As New LKCampaignViewModel()
            lk.LKCampaignModel = New LKCampaignModel
            Campaign.LKViewModel = lk

            Return Campaign

        End Get
    End Property
#Region "Loading Data"
    ''' <summary>
    ''' Stores the ID first, because the parameterless overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function
    ''' <summary>
    ''' When UpdateRequired says no fetch is needed, an empty reply is returned and nothing is
    ''' reloaded. Lookups load before BeforeGetItem runs.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If UpdateRequired() = False Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookups()

        BeforeGetItem()

        Dim proxy As New DataProxy.CampaignProxy
        Dim srcModelReply As ServerModelReplyContext(Of CampaignModel) = Await proxy.GetCampaignAsync(ID, Me.IncludeDependantsMask, False)

        If srcModelReply.Success Then
            ' A server reply marked successful but carrying no model is turned into a failure with
            ' a not-found error. ItemModel keeps its previous value in that case.
            If srcModelReply.Model Is Nothing Then
                srcModelReply.ResultInformation = ""
                srcModelReply.Success = False
                srcModelReply.ErrorContext = New ErrorContext($"Campaign with ID {ID} not found", "", "")
                Return srcModelReply.ToServerReplyContext()
            End If
            ' Order matters: the model must be in place before the linked stages load and before
            ' the hook runs. RaisePropertyChanged("") then refreshes every binding at once.
            ' Modified is cleared last so the freshly loaded record starts unmodified.
            Me.ItemModel = srcModelReply.Model

            LoadLinkedTables()
            Me.AfterGetItem()
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If
        Return srcModelReply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Does nothing once a lookup is loaded. On failure LKViewModel stays Nothing, so a later call
    ''' tries again. The proxy is disposed when the Using block ends.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using proxy As New DataProxy.CampaignProxy
            Dim lkModelReply As ServerLKModelReplyContext(Of LKCampaignModel) = Await proxy.CampaignLookupItemAsync(ID, False)
            If lkModelReply.Success Then
                LKViewModel = New LKCampaignViewModel With {.LKCampaignModel = lkModelReply.Model}
                Await LoadLookups()

            End If
            Return lkModelReply
        End Using

    End Function

#End Region

#Region "Saving Data"
    ''' <summary>
    ''' OKToSave and BeforeUpdateUserCode can each stop the save, and the failing reply is returned.
    ''' The server update is sent only when the model is added, modified or deleted; otherwise the
    ''' reply from BeforeUpdateUserCode is returned unchanged. EndScreenUpdate runs on every path
    ''' that reaches the end.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim srReply As ServerReplyContext = OKToSave()
        If srReply.Success = False Then Return srReply


        StartScreenUpdate($"Updating {DisplayName}", 0)
        srReply = Await BeforeUpdateUserCode()
        If srReply.Success = True Then
            Dim proxy As New DataProxy.CampaignProxy

            If ItemModel.IsAddedOrModifiedOrDeleted Then
                UpdateStages = UpdateStages + 1
                srReply = Await proxy.UpdateCampaignAsync(Me.ItemModel, False)
                UpdateProgress = UpdateProgress + 1
                If srReply.Success = True Then

                    Dim lkModelList As LKCampaignViewModelCollection = Nothing
                    ' The console's lookup list is used only when it currently holds campaign
                    ' lookups. Otherwise lkModelList stays Nothing, and the list refresh and child
                    ' updates below are skipped.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKCampaignViewModelCollection Then
                        lkModelList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    srReply = Await AfterUpdateUserCode()
                    If srReply.Success = True Then
                        Modified = False

                        ' Writes the sync record and updates the lookup list entry. The list is
                        ' refreshed only when one is on screen, and then every visible stage also
                        ' pushes its own sync data before the dependant list refreshes.
                        Await UpdateLKData(proxy, lkModelList)
                        If lkModelList IsNot Nothing Then
                            lkModelList.RefreshLookupList()
                            ' must update children too
                            Dim prx As New DataProxy.CampaignStageProxy
                            For Each vm As CampaignStageViewModel In Me.CampaignStageViewModelCollection.vmFilteredList
                                If vm.ItemModel IsNot Nothing Then
                                    Await vm.UpdateLKData(prx)
                                End If
                            Next
                            Me.CampaignStageViewModelCollection.RefreshDependantList()
                        End If

                        RaisePropertyChanged(NameOf(LKViewModel))
                        ' AcceptAllChanges runs after the sync and lookup updates, which branch on
                        ' the model's WasAddedOrModified and WasDeleted state.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

        End If
        Me.EndScreenUpdate()
        Return srReply


    End Function

    ''' <summary>
    ''' For an added or modified campaign, it sends a sync record carrying the ID, description and
    ''' Archive flag. When a lookup list is supplied, it fetches the fresh lookup record and appends
    ''' it for a new campaign, or swaps the model of the entry with the same ID for an existing one.
    ''' For a deleted campaign, it removes the matching entry from the list and then deletes the
    ''' sync record.
    ''' </summary>
    Public Async Function UpdateLKData(CampaignProxy As DataProxy.CampaignProxy, ByVal LKCampaignViewModelCollection As LKCampaignViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim LKCampaign As syncCampaignModel = New syncCampaignModel()
            LKCampaign.Campaign = Campaign
            LKCampaign.CampaignDsc = CampaignDsc
            LKCampaign.Archive = Archive
            Dim syncCampaign As syncCampaignModel = LKCampaign

            Await CampaignProxy.UpdateCampaignToSyncAsync(True, syncCampaign, False)

            If LKCampaignViewModelCollection IsNot Nothing Then
                Dim lkModelReply As ServerLKModelReplyContext(Of LKCampaignModel) = Await CampaignProxy.CampaignLookupItemAsync(Campaign, False)
                If lkModelReply.Success Then
                    If lkModelReply.Model IsNot Nothing Then
                        Dim lkModel As LKCampaignModel = lkModelReply.Model
                        If ItemModel.WasAdded Then
                            If LKCampaignViewModelCollection.vmLK IsNot Nothing Then
                                LKCampaignViewModelCollection.vmLK.Add(New LKCampaignViewModel With {.LKCampaignModel = lkModel})
                            End If

                        Else
                            ' Update Filtered List
                            Dim lkItem As LKCampaignViewModel = LKCampaignViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Campaign).FirstOrDefault
                            If lkItem IsNot Nothing Then
                                lkItem.LKCampaignModel = lkModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then ' delete from sync
            ' The entry is matched by ID. If no entry matches, the list is left untouched, but the
            ' sync delete is still sent.
            Dim lkItem As LKCampaignViewModel = Nothing
            If LKCampaignViewModelCollection IsNot Nothing Then
                lkItem = LKCampaignViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Campaign).FirstOrDefault
                If lkItem IsNot Nothing Then
                    Dim lkModel As LKCampaignModel = lkItem.LKCampaignModel
                    LKCampaignViewModelCollection.vmLK.Remove(lkItem)
                End If
            End If
            Await CampaignProxy.DeleteCampaignToSyncAsync(True, Me.Campaign, False)
        End If

    End Function

    ''' <summary>
    ''' Sync-only variant used when no lookup list needs updating. It sends the same update or
    ''' delete as the two-argument overload.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal CampaignProxy As DataProxy.CampaignProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim LKCampaign As syncCampaignModel = New syncCampaignModel()
            LKCampaign.Campaign = Campaign
            LKCampaign.CampaignDsc = CampaignDsc
            LKCampaign.Archive = Archive
            Dim syncCampaign As syncCampaignModel = LKCampaign

            Await CampaignProxy.UpdateCampaignToSyncAsync(True, syncCampaign, False)

        ElseIf ItemModel.WasDeleted Then ' delete from sync

            Await CampaignProxy.DeleteCampaignToSyncAsync(True, Campaign, False)
        End If

    End Function


#End Region
#Region "Load / Unload Lookup Data"
    ''' <summary>
    ''' No lookups need loading for a campaign, so this marks them loaded and returns True at once.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True


        Return Await Task.FromResult(True)
    End Function
#End Region
End Class
