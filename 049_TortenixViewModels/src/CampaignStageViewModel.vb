' Wraps one campaign stage record for data binding and for loading and saving it through
' CampaignStageProxy. Each editable field reads from the loaded ItemModel, falls back to the
' lookup view model when no model is set, and returns fixed placeholders in design mode. Each
' setter writes into the model and flags the model, this view model and, when attached, the parent
' collection as modified. Companion label, visibility and tooltip properties try user hooks first
' and then built-in defaults. GetItem loads lookups only when standalone, and Save runs the user
' hooks around the proxy update before pushing a sync copy through UpdateLKData.
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class CampaignStageViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection; assign it through the property so that the base
    ''' ParentListCollection reference stays in step.
    ''' </summary>
    Private m_ParentCollection As CampaignStageViewModelCollection

#Region "Constructor"
    Public Property ParentCollection As CampaignStageViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As CampaignStageViewModelCollection)
            ' ChangePropertyValue gets an empty name here, so the notification is raised
            ' explicitly, and the base list reference is updated only when a change is reported.
            If ChangePropertyValue(Of CampaignStageViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Hands the base class the same collection through its interface, so code in the
                ' base that works with the parent list sees this collection.
                Me.ParentListCollection = CType(value, IListBaseViewCollection)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase; DirectCast passes Nothing through, so this is Nothing until
    ''' GetItem or a caller assigns a model.
    ''' </summary>
    Public Property ItemModel As CampaignStageModel
        Get
            Return DirectCast(MyBase.ItemModelBase, CampaignStageModel)
        End Get
        Set(value As CampaignStageModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
    <VSEditor("tblCampaignStage", "CampaignStage")>
    Public Property CampaignStage As Guid
        Get

            ' Design mode gets a fixed placeholder so the designer never reaches ItemModel or the
            ' lookup view model.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")


            If ItemModel IsNot Nothing Then
                Return ItemModel.CampaignStage
            Else
                ' With no model loaded, the key comes from the lookup row's "ID" column rather
                ' than a column named after the property.
                If LKCampaignStageViewModel IsNot Nothing Then Return LKCampaignStageViewModel.GetValue(Of Guid)("ID")
            End If

            ' Neither source available: a default-constructed Guid is returned instead of
            ' throwing.
            Dim NullDefault As New Guid

            Return NullDefault

        End Get

        Set(ByVal value As Guid)

            ' Precondition: ItemModel must be set; unlike the getter, the setter has no lookup
            ' fallback.
            Dim oldValue As Guid = ItemModel.CampaignStage

            If ChangePropertyValue(Of Guid)(ItemModel.CampaignStage, value, NameOf(CampaignStage)) Then RaisePropertyChanged(NameOf(CampaignStage))
            ' This and the following steps run whether or not a change was reported, so assigning
            ' the current value again still flags the record as modified.
            ItemModel.MarkAsModified()
            ' Only an attached view model sits in the parent's vmList, so only then is the parent
            ' collection flagged.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Receives the value captured before the change, giving the base class both old and
            ' new values.
            PropertyModified(Of Guid)(NameOf(CampaignStage), oldValue, True)


        End Set

    End Property

    ReadOnly Property CampaignStage_Label As String
        Get
            Dim CustomLabel As String = ""

            ' A user-supplied label wins; otherwise GetTextString is keyed by the property name
            ' with the built-in English text as default.
            If Not UserGetLabelDsc(NameOf(CampaignStage), CustomLabel) Then
                CustomLabel = GetTextString(NameOf(CampaignStage), "Campaign Stage")
            End If
            Return CustomLabel
        End Get
    End Property

    ReadOnly Property CampaignStage_Visible As Boolean
        Get
            ' User code decides first; on NoChange both view-mode branches return True, so the
            ' field shows unless a user hook hides it, and the final False is reached only for a
            ' result outside the three cases.
            Select Case UserCodeCheckVisibility(NameOf(CampaignStage))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Unhide
                    Return True

                Case CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ReadOnly Property CampaignStage_ToolTip As String
        Get
            ' An empty user tooltip is replaced with "Enter " plus the property name, giving
            ' "Enter CampaignStage".
            Dim CustomToolTip As String = UserDefinedToolTip(NameOf(CampaignStage))
            If CustomToolTip = "" Then
                CustomToolTip = "Enter " & NameOf(CampaignStage)
            End If
            Return CustomToolTip
        End Get

    End Property

    <VSEditor("tblCampaignStage", "CampaignStageDsc", MaxLength:=100)>
    Public Property CampaignStageDsc As String
        Get
            ' Design-mode placeholder text so the designer shows something in the bound control.
            If Bootstrapper.isDesignMode Then Return "(CampaignStageDsc Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.CampaignStageDsc
            Else
                If LKCampaignStageViewModel IsNot Nothing Then Return LKCampaignStageViewModel.GetValue(Of String)("CampaignStageDsc")
            End If

            ' No model and no lookup: returns Nothing, which the visibility check below treats
            ' like an empty description.
            Return Nothing
        End Get

        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: no model change and no modified flags; an
            ' empty string is still accepted and stored.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.CampaignStageDsc
                If ChangePropertyValue(Of String)(ItemModel.CampaignStageDsc, value, NameOf(CampaignStageDsc)) Then RaisePropertyChanged(NameOf(CampaignStageDsc))
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(CampaignStageDsc), oldValue, True)

            End If
        End Set

    End Property

    ReadOnly Property CampaignStageDsc_Label As String
        Get
            Dim CustomLabel As String = ""

            If Not UserGetLabelDsc(NameOf(CampaignStageDsc), CustomLabel) Then
                CustomLabel = GetTextString(NameOf(CampaignStageDsc), "Campaign Stage")
            End If
            Return CustomLabel
        End Get
    End Property

    ReadOnly Property CampaignStageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStageDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Unhide
                    Return True

                Case CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty description hides the field; VB string
                            ' equality treats Nothing as equal to "", so a missing description
                            ' hides it too.
                            If CampaignStageDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ReadOnly Property CampaignStageDsc_ToolTip As String
        Get
            Dim CustomToolTip As String = UserDefinedToolTip(NameOf(CampaignStageDsc))
            If CustomToolTip = "" Then
                CustomToolTip = "Enter " & NameOf(CampaignStageDsc)
            End If
            Return CustomToolTip
        End Get

    End Property

    <VSEditor("tblCampaignStage", "Campaign")>
    Public Property Campaign As Guid
        Get

            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")


            If ItemModel IsNot Nothing Then
                Return ItemModel.Campaign
            Else
                ' Lookup fallback reads the "Campaign" column, holding the campaign key of the
                ' stage.
                If LKCampaignStageViewModel IsNot Nothing Then Return LKCampaignStageViewModel.GetValue(Of Guid)("Campaign")
            End If

            Dim NullDefault As New Guid

            Return NullDefault

        End Get

        Set(ByVal value As Guid)

            ' As with the other Guid setter, ItemModel must be loaded before this runs.
            Dim oldValue As Guid = ItemModel.Campaign

            ' CampaignLK's setter also raises this name, so bound campaign displays refresh when
            ' the lookup list changes as well as when the key does.
            If ChangePropertyValue(Of Guid)(ItemModel.Campaign, value, NameOf(Campaign)) Then RaisePropertyChanged(NameOf(Campaign))
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)(NameOf(Campaign), oldValue, True)


        End Set

    End Property

    ReadOnly Property Campaign_Label As String
        Get
            Dim CustomLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Campaign), CustomLabel) Then
                CustomLabel = GetTextString(NameOf(Campaign), "Campaign")
            End If
            Return CustomLabel
        End Get
    End Property

    ReadOnly Property Campaign_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Campaign))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Unhide
                    Return True

                Case CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ReadOnly Property Campaign_ToolTip As String
        Get
            Dim CustomToolTip As String = UserDefinedToolTip(NameOf(Campaign))
            If CustomToolTip = "" Then
                CustomToolTip = "Enter " & NameOf(Campaign)
            End If
            Return CustomToolTip
        End Get

    End Property

    ReadOnly Property CampaignStageDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue(NameOf(CampaignStageDate), FormattedValue) Then
                ' Fallback format is a two-digit day, the culture's abbreviated month name and a
                ' two-digit year, using the UI culture rather than the formatting culture.
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CampaignStageDate)
            End If
            Return FormattedValue
        End Get
    End Property


    <VSEditor("tblCampaignStage", "CampaignStageDate")>
    Public Property CampaignStageDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")


            If ItemModel IsNot Nothing Then
                Return ItemModel.CampaignStageDate
            Else
                If LKCampaignStageViewModel IsNot Nothing Then Return LKCampaignStageViewModel.GetValue(Of Date)("CampaignStageDate")
            End If


            ' Nothing converts to the default Date here, which the visibility rule treats as "no
            ' date".
            Return Nothing
        End Get

        Set(ByVal value As Date)

            Dim oldValue As Date = ItemModel.CampaignStageDate

            If ChangePropertyValue(Of Date)(ItemModel.CampaignStageDate, value, NameOf(CampaignStageDate)) Then
                RaisePropertyChanged(NameOf(CampaignStageDate))
                ' The formatted text depends on the date, so its binding is refreshed in the same
                ' step.
                RaisePropertyChanged(NameOf(CampaignStageDate_Formatted))
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Date)(NameOf(CampaignStageDate), oldValue, True)


        End Set

    End Property

    ReadOnly Property CampaignStageDate_Label As String
        Get
            Dim CustomLabel As String = ""

            If Not UserGetLabelDsc(NameOf(CampaignStageDate), CustomLabel) Then
                CustomLabel = GetTextString(NameOf(CampaignStageDate), "Campaign Stage Date")
            End If
            Return CustomLabel
        End Get
    End Property

    ReadOnly Property CampaignStageDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStageDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Unhide
                    Return True

                Case CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Comparing with Nothing tests against the default Date, so an unset
                            ' date hides the field in View mode.
                            If CampaignStageDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ReadOnly Property CampaignStageDate_ToolTip As String
        Get
            Dim CustomToolTip As String = UserDefinedToolTip(NameOf(CampaignStageDate))
            If CustomToolTip = "" Then
                CustomToolTip = "Enter " & NameOf(CampaignStageDate)
            End If
            Return CustomToolTip
        End Get

    End Property

    <VSEditor("tblCampaignStage", "Archive")>
    Public Property Archive As Boolean
        Get

            If Bootstrapper.isDesignMode Then Return False


            If ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            Else
                If LKCampaignStageViewModel IsNot Nothing Then Return LKCampaignStageViewModel.GetValue(Of Boolean)("Archive")
            End If

            ' Nothing converts to False for a Boolean, so a missing archive flag reads as not
            ' archived.
            Return Nothing
        End Get

        Set(ByVal value As Boolean)

            Dim oldValue As Boolean = ItemModel.Archive

            If ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, NameOf(Archive)) Then RaisePropertyChanged(NameOf(Archive))
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Boolean)(NameOf(Archive), oldValue, True)


        End Set

    End Property

    ReadOnly Property Archive_Label As String
        Get
            Dim CustomLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Archive), CustomLabel) Then
                CustomLabel = GetTextString(NameOf(Archive), "Archive")
            End If
            Return CustomLabel
        End Get
    End Property

    ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Unhide
                    Return True

                Case CheckVisibilityEnum.NoChange
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ReadOnly Property Archive_ToolTip As String
        Get
            Dim CustomToolTip As String = UserDefinedToolTip(NameOf(Archive))
            If CustomToolTip = "" Then
                CustomToolTip = "Enter " & NameOf(Archive)
            End If
            Return CustomToolTip
        End Get

    End Property

    ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width overrides the default; zero or negative falls back to 800. The
            ' hook is called a second time to get the value.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If

            Return 800

        End Get
    End Property

    ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth with a default height of 350.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If

            Return 350

        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKCampaignStageViewModel)

    Public ReadOnly Property LKCampaignStageViewModel As LKCampaignStageViewModel
        Get
            ' CType fails if the base LKViewModel holds another type; InitLookupViewModel creates
            ' the instance this cast expects.
            Return CType(MyBase.LKViewModel, LKCampaignStageViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Standalone view models have no parent card, so callers must handle Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same delegation as ParentRecordCardViewModel, returning Nothing when standalone.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Attach = True requires a non-null ParentCollection, because its vmList is used directly;
    ''' passing Nothing with Attach = True throws.
    ''' </summary>
    Public Sub New(ParentCollection As CampaignStageViewModelCollection, Attach As Boolean)

        ' Any initialization after the ParentCollection is set.
        ' This constructor should be used if the ViewModel is
        ' contained in a table based Model
        Me.ParentCollection = ParentCollection
        ' Set before the vmList add so the setters' Attached checks are already correct for this
        ' instance.
        Me.Attached = Attach

        ' if Attach = true add this ViewModel to the model list
        ' In some cases you can have a ViewModel that is not
        ' actually contained within the list. In those cases 
        ' you still need a ParentModelList for the ParentModel
        ' property to reference correctly 
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Initialise the list item view model.

        ViewModelInitialisation()

    End Sub
#End Region

    ''' <summary>
    ''' Runs last in the constructor, once the parent and Attached are set.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        ' enter any code here that initializes the 
        ' view model.
        ' and defines the ToolBar and Menu arrays
        ' for the specific View

        SelectedTabIndex = 0 '1st tab is selected by default

        ' Plural type description used by the base class for this kind of item.
        ItemTypeDsc = "CampaignStages"

        ' populate command bars 

        If Not Bootstrapper.isDesignMode Then
            ' Menu and toolbar setup is skipped in design mode, matching the design-mode guards in
            ' the property getters.
            DefineMenuToolBar()
        End If

    End Sub

    ''' <summary>
    ''' Hook that GetItem calls after ItemModel is assigned and before AfterGetItem; nothing extra
    ''' is loaded for this type.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        ' used in the client, loads any tables 
        ' related to this view model that are required
        ' externally

    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Creates the lookup view model with an empty lookup model; the property getters read from
        ' it when no ItemModel is loaded.
        Dim vm As New LKCampaignStageViewModel
        vm.LKCampaignStageModel = New LKCampaignStageModel
        LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Campaign lookup rows, filled by LoadLookups only when the view model is standalone.
    ''' </summary>
    Private m_CampaignLK As List(Of LKCampaignViewModel)

    Public Property CampaignLK As List(Of LKCampaignViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                ' With a parent collection the lookups belong to the collection, so reading this
                ' list throws instead of returning stale or empty data.
                Throw New Exception("You cannot refer to " & NameOf(CampaignLK) & " When using this model with a parent collection")
            End If
            Return m_CampaignLK
        End Get
        Set(value As List(Of LKCampaignViewModel))
            If ChangePropertyValue(Of List(Of LKCampaignViewModel))(m_CampaignLK, value, "") Then
                ' Raises Campaign rather than CampaignLK, so controls bound to the campaign key
                ' re-resolve it against the new list.
                RaisePropertyChanged(NameOf(Campaign))

            End If
        End Set
    End Property


    Public ReadOnly Property AvailableCampaignLK As List(Of LKCampaignViewModel)
        Get

            ' A list from GetAvailableLK wins; only when it returns Nothing does the local list
            ' apply, minus archived campaigns. When attached, that fallback reaches CampaignLK's
            ' getter, which throws.
            Dim val As IEnumerable(Of LKCampaignViewModel) = GetAvailableLK(Of LKCampaignViewModel)()
            If val IsNot Nothing Then Return val.ToList

            If Not CampaignLK Is Nothing Then
                Return CampaignLK.Where(Function(x) Not x.Archive).ToList
            Else
                ' Lookups not yet loaded: callers get Nothing, not an empty list.
                Return Nothing
            End If
        End Get
    End Property

    Public Shared ReadOnly Property CampaignStageViewModel_DesignMode As CampaignStageViewModel
        Get
            ' Attach = True adds the design-time instance to a fresh collection's vmList, so the
            ' attached code paths have a list to use.
            Dim vm As New CampaignStageViewModel(New CampaignStageViewModelCollection, True)
            Dim m As New CampaignStageModel
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stores the key first because the parameterless overload reads Me.ID.
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' ######################################################
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, a new ServerReplyContext is returned and nothing is loaded or
        ' raised.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If

        ' If this ViewModel is contained within a parent collection
        ' then the ParentCollection object will load the required
        ' Lookup Tables. If this object is used as a stand-alone
        ' ViewModel, then we need to load the lookups here.

        If Me.ParentCollection Is Nothing Then
            ' Only standalone instances load lookups here; an attached instance relies on its
            ' collection for them.
            LookupsLoaded = Await LoadLookups()
        End If

        ' PLACE ANY BEFORE GET Code Here:
        BeforeGetItem()

        Dim CampaignStageProxy As New CampaignStageProxy
        Dim vmr As ServerModelReplyContext(Of CampaignStageModel) =
            Await CampaignStageProxy.GetCampaignStageAsync(Me.ID, False)

        ' On a failed call the reply is converted and returned as is, and ItemModel keeps its
        ' previous value.
        If vmr.Success Then

            ' Check that a valid model has been returned
            If vmr.Model Is Nothing Then
                ' No Model returned.
                vmr.ResultInformation = ""
                ' A successful call with no model is turned into a failure carrying a not-found
                ' message with the requested ID.
                vmr.Success = False
                vmr.ErrorContext = New ErrorContext(String.Format("CampaignStage with ID {0} not found", Me.ID), "", "")
                Return vmr.ToServerReplyContext()
            End If

            ' Replaces ItemModelBase, so every field getter now reads the freshly loaded record.
            ItemModel = vmr.Model

            ' PLACE FURTHER LOAD LINKED TABLES BELOW:
            LoadLinkedTables()

            ' PLACE ANY Post GET Code:
            AfterGetItem()

            ' Raise property changed for ViewModel
            RaisePropertyChanged("")

            ' Cleared after the empty-name notification refreshes all bindings, so the loaded
            ' state counts as unmodified.
            Modified = False

        End If

        Return vmr.ToServerReplyContext()

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Save order: OKToSave, BeforeUpdateUserCode, proxy update, AfterUpdateUserCode, then the
        ' sync push; the first failure returns its context and skips the remaining steps.
        Dim returnContext As ServerReplyContext = OKToSave()

        If Not returnContext.Success Then
            Return returnContext
        End If
        returnContext = Await BeforeUpdateUserCode()
        If returnContext.Success Then

            ' enter any extra or specific save code here.
            ' else just call the base class save.

            ' e.g. contained within parent control, either a 
            ' ParentCollection or a ParentModel

            Dim CampaignStageProxy As New CampaignStageProxy
            ' The returned context replaces the earlier one, so a failure here is what the caller
            ' sees.
            returnContext = Await CampaignStageProxy.UpdateCampaignStageAsync(Me.ItemModel, False)

            If returnContext.Success Then

                returnContext = Await AfterUpdateUserCode()

                If returnContext.Success Then
                    ' Modified is cleared only after the after-update hook succeeds; a failing
                    ' hook leaves the record flagged.
                    Modified = False
                    ' The sync push does not change returnContext, so its outcome never affects
                    ' what Save reports.
                    Await UpdateLKData(CampaignStageProxy)

                End If

            End If

        End If

        Return returnContext

    End Function

    ''' <summary>
    ''' Added or modified records send a copy of the current property values to the sync store;
    ''' deleted records send a delete by key; otherwise nothing is sent, and both replies are
    ''' discarded.
    ''' </summary>
    Public Async Function UpdateLKData(CampaignStageProxy As CampaignStageProxy) As Task

        Dim syncCampaignStageModel As syncCampaignStageModel
        Dim syncCampaignStageModelXML As syncCampaignStageModel


        If ItemModel.WasAddedOrModified Then
            syncCampaignStageModel = New syncCampaignStageModel
            ' Values come from the view model properties, which read ItemModel since it is loaded
            ' at this point.
            syncCampaignStageModel.CampaignStage = Me.CampaignStage
            syncCampaignStageModel.CampaignStageDsc = Me.CampaignStageDsc
            syncCampaignStageModel.Campaign = Me.Campaign
            syncCampaignStageModel.CampaignStageDate = Me.CampaignStageDate
            syncCampaignStageModel.Archive = Me.Archive
            syncCampaignStageModelXML = syncCampaignStageModel
            Dim ServerReplyContext As ServerReplyContext = Await CampaignStageProxy.UpdateCampaignStageToSyncAsync(True, syncCampaignStageModelXML, False)
        Else
            If ItemModel.WasDeleted Then
                Dim ServerReplyContext As ServerReplyContext = Await CampaignStageProxy.DeleteCampaignStageToSyncAsync(True, Me.CampaignStage, False)
            End If
        End If

    End Function

    ''' <summary>
    ''' Loads the campaign lookup once per instance; later calls return True without calling the
    ''' server.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If Not LookupsLoaded Then

            ' Set before the await, so a second call made while the first is still loading also
            ' skips the load.
            LookupsLoaded = True

            ' NEED TO LOAD EACH LOOKUP HERE
            Dim CampaignProxy As New CampaignProxy
            ' ConfigureAwait(False) lets the code after this await, including the CampaignLK
            ' setter and the notifications, run off the calling thread's context.
            Dim loReply As ServerLKModelListReplyContext(Of LKCampaignModel) = Await CampaignProxy.CampaignLookupAsync("", False).ConfigureAwait(False)
            Dim lvmList As New List(Of LKCampaignViewModel)
            If loReply.Success Then
                For Each lm As LKCampaignModel In loReply.ModelList
                    Dim vm = New LKCampaignViewModel
                    vm.LKCampaignModel = lm
                    lvmList.Add(vm)
                Next
                CampaignLK = lvmList
            Else
                ' A failed lookup still leaves an empty list rather than Nothing, so
                ' AvailableCampaignLK then returns an empty list.
                CampaignLK = New List(Of LKCampaignViewModel)
            End If
            ' Bound lists read AvailableCampaignLK, not CampaignLK, so this notification is what
            ' refreshes them.
            RaisePropertyChanged(NameOf(AvailableCampaignLK))
            RaisePropertyChanged("Campaign_DisplayName")
            RaisePropertyChanged("Campaign_DisplayName")

        End If


        ' Returns True even when the lookup call failed; GetItem stores this result in
        ' LookupsLoaded.
        Return True

    End Function

End Class
