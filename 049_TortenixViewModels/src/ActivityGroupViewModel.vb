' Presents one activity-group record to a data-entry form and keeps it in step with the server.
' Each field has a value property that reads from ItemModel, or falls back to the lookup view
' model when only the light lookup record is loaded. Companion label, visibility and tooltip
' properties each ask a user-code hook first and use a default only when the hook gives nothing.
' GetItem loads the lookup list and then the full model through ActivityGroupProxy, while
' GetLookupItem fetches just the lookup record. Save runs user hooks around the proxy update, then
' UpdateLKData sends a sync record and mirrors the change into the console's lookup collection.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

''' <summary>
''' Record-card view model over ActivityGroupModel; ItemModel, LKViewModel, ID and LookupsLoaded are
''' base-class state shared by every member below.
''' </summary>
Public Class ActivityGroupViewModel
    Inherits RecordCardBaseViewModel(Of ActivityGroupModel)

    '''/*************************************************************************************************************************************************************************
    ''' <Field Region>
    '''**************************************************************************************************************************************************************************

    ''' View Model Collections

#Region "View Model Collections"
    ''' <summary>
    ''' The attribute names the table and column this editor field maps to.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroup")>
    Public Property ActivityGroup As Guid
        Get
            ' In design mode a fixed value is returned, so the designer never reaches ItemModel or
            ' a proxy.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The full model wins; when only the lookup record is loaded (as after GetLookupItem),
            ' the ID is read from the lookup view model instead.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityGroup
            Else
                If LKActivityGroupViewModel IsNot Nothing Then
                    Return LKActivityGroupViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel directly, so it needs a loaded or designer-built
            ' model even though the getter tolerates Nothing.
            Dim oldValue As Guid
            ' The previous value is read before ChangePropertyValue runs, so PropertyModified
            ' receives what the field held before the assignment.
            oldValue = Me.ItemModel.ActivityGroup
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ActivityGroup, value, "ActivityGroup") Then Me.RaisePropertyChanged("ActivityGroup")
            ' PropertyModified is called even when ChangePropertyValue reports no change; only the
            ' change notification depends on its result.
            Me.PropertyModified(Of Guid)("ActivityGroup", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityGroup_Label As String
        Get
            Dim retVal As String

            retVal = ""
            ' The user hook may fill retVal and return True; otherwise the text resource keyed
            ' "ActivityGroup" is used, with "Activity Group" as its fallback.
            If Not Me.UserGetLabelDsc("ActivityGroup", retVal) Then
                retVal = EnsembleViewModel.GetTextString("ActivityGroup", "Activity Group")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_Visible As Boolean
        Get
            ' User code can force the field hidden or visible; under Standard every view mode ends
            ' in True, and any other enum value falls through to False.
            Select Case Me.UserCodeCheckVisibility("ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnlyMode
                            Return True

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_ToolTip As String
        Get
            Dim retVal As String

            retVal = Me.UserDefinedToolTip("ActivityGroup")
            ' An empty user tooltip is replaced by the fixed default prompt.
            If retVal = "" Then retVal = "Enter ActivityGroup"

            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps the description at 30 characters.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public Property ActivityGroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ActivityGroupDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityGroupDsc
            Else
                If LKActivityGroupViewModel IsNot Nothing Then
                    Return LKActivityGroupViewModel.GetValue(Of String)("ActivityGroupDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            Dim oldValue As String
            ' Assigning Nothing is ignored and leaves the stored description untouched, but an
            ' empty string is still written.
            If value Is Nothing Then Exit Property
            oldValue = Me.ItemModel.ActivityGroupDsc
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.ActivityGroupDsc, value, "ActivityGroupDsc") Then Me.RaisePropertyChanged("ActivityGroupDsc")
            Me.PropertyModified(Of String)("ActivityGroupDsc", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityGroupDsc_Label As String
        Get
            Dim retVal As String

            retVal = ""
            If Not Me.UserGetLabelDsc("ActivityGroupDsc", retVal) Then
                ' Falls back to the same "Activity Group" text as the ID label when no user label
                ' is supplied.
                retVal = EnsembleViewModel.GetTextString("ActivityGroupDsc", "Activity Group")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnlyMode
                            ' In view-only mode an empty description hides the field; VB string
                            ' equality treats Nothing as equal to "", so a Nothing description
                            ' hides it too. In edit modes it stays visible so it can be filled in.
                            If Me.ActivityGroupDsc = "" Then Return False
                            Return True

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_ToolTip As String
        Get
            Dim retVal As String

            retVal = Me.UserDefinedToolTip("ActivityGroupDsc")
            ' An empty user tooltip is replaced by the fixed default prompt.
            If retVal = "" Then retVal = "Enter ActivityGroupDsc"

            Return retVal
        End Get
    End Property
#End Region

    ''' <Text Lookup Collections>

#Region "Textual Lookup Collections"
    Public ReadOnly Property AbbrvDsc As String
        Get
            Dim retVal As String
            ' An override from GetAbbrv wins; otherwise the abbreviation comes from the lookup
            ' view model, or is derived from DisplayName when no lookup exists.
            If Bootstrapper.isDesignMode Then Return "AB"

            retVal = GetAbbrv()
            If retVal = "" Then
                If LKViewModel Is Nothing Then
                    retVal = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    retVal = LKViewModel.AbbrvDsc
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Dim retVal As String

            ' The order is the GetDisplayName override, then the lookup's DisplayName, then the
            ' description. For example, an unsaved new record with no description and no lookup
            ' shows "Adding New Record".
            retVal = GetDisplayName()
            If retVal = "" Then
                If LKViewModel Is Nothing Then
                    retVal = CoreFunctions.IIf(Of String)(ActivityGroupDsc Is Nothing, "", ActivityGroupDsc)
                    If retVal = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        retVal = "Adding New Record"
                    End If
                Else
                    retVal = LKViewModel.DisplayName
                End If
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property FormWidth() As Integer
        Get
            ' Only a positive user width is used, so zero or a negative value gives the 800
            ' default; the hook is called twice when it wins.
            If Me.UserGetFormWidth() > 0 Then
                Return Me.UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Only a positive user height is used, so zero or a negative value gives the 300
            ' default.
            If Me.UserGetFormHeight() > 0 Then
                Return Me.UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property
#End Region

#Region "Lookup Calculated Fields"

    Private Property vmLK() As ObservableCollection(Of ILKActivityGroupViewModel)
    ''' <LK Properties>
    Public ReadOnly Property LKActivityGroupViewModel() As LKActivityGroupViewModel
        Get
            ' CType throws if LKViewModel holds a different lookup type; when LKViewModel is
            ' Nothing, the result is Nothing.
            Return CType(LKViewModel, LKActivityGroupViewModel)
        End Get
    End Property
#End Region

#Region "Custom Code Region"
    ''' <Constructor>
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' When no explicit view model is passed, the parent record card doubles as ParentViewModel.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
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
    ''' This record has no lookup fields of its own to resolve, so the method always reports
    ''' success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim retVal As Boolean

        retVal = True

        Return retVal
    End Function

    ''' <methods>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the ActivityGroup setter, so the ID change is recorded via PropertyModified
        ' and needs ItemModel to exist.
        Me.ActivityGroup = ID
    End Sub

    ''' <summary>
    ''' Filled only by LoadLookups; stays Nothing until it has run.
    ''' </summary>
    Public Property ActivityGroupLK As List(Of LKActivityGroupViewModel)


    Public ReadOnly Property AvailableActivityGroupLK As List(Of LKActivityGroupViewModel)
        Get
            ' Archived entries are filtered out; the result is Nothing until LoadLookups has
            ' filled ActivityGroupLK.
            If ActivityGroupLK IsNot Nothing Then Return ActivityGroupLK.Where(Function(x) x.Archive = False).ToList()
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh instance with empty model and lookup objects on every call, for use by the
    ''' designer.
    ''' </summary>
    Public Shared ReadOnly Property ActivityGroupViewModel_DesignMode As ActivityGroupViewModel
        Get
            ''' <NewViewModel>
            Dim viewModel As New ActivityGroupViewModel()

            ''' <NewModel>
            Dim model As New ActivityGroupModel()
            viewModel.ItemModel = model

            ''' <NewDisplay>
            Dim l As New LKActivityGroupModel()
            Dim lkViewModel As New LKActivityGroupViewModel()
            lkViewModel.LKActivityGroupModel = l
            viewModel.LKViewModel = lkViewModel

            Return viewModel
        End Get
    End Property
#End Region

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first because the overload below reads Me.ID for the fetch.
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim dataProxy As ActivityGroupProxy
        Dim retVal As ServerModelReplyContext(Of ActivityGroupModel)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a new reply context is returned and ItemModel is left as it
        ' is.
        If Not Me.UpdateRequired() Then
            Return New ServerReplyContext()
        End If

        ' The lookup list is loaded before the record, so AvailableActivityGroupLK is ready when
        ' the bindings refresh below.
        Me.LookupsLoaded = Await Me.LoadLookups()

        Me.BeforeGetItem()

        dataProxy = New ActivityGroupProxy()
        retVal = Await dataProxy.GetActivityGroupAsync(Me.ID, False)

        ' A successful call with no model is turned into a failure that carries a not-found
        ' message naming the ID.
        If retVal.Success Then
            If retVal.Model Is Nothing Then
                retVal.ResultInformation = ""
                retVal.Success = False
                retVal.ErrorContext = New ErrorContext($"ActivityGroup with ID {Me.ID} not found", "", "")
            Else
                Me.ItemModel = retVal.Model
                ' Linked tables and the after-hook run only once ItemModel holds the new record.
                Me.LoadLinkedTables()
                Me.AfterGetItem()

                ' The bindings are notified after all state is set, and Modified is cleared last
                ' so the freshly loaded record does not count as edited.
                Me.RaisePropertyChanged("")
                Me.Modified = False
            End If
        End If

        Return retVal.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        Dim lk As ServerLKModelReplyContext(Of LKActivityGroupModel)


        ' The lookup record is fetched only once; on failure LKViewModel stays Nothing and the
        ' failed reply is returned.
        If Me.LKViewModel Is Nothing Then
            Using dataProxy As New ActivityGroupProxy()
                lk = Await dataProxy.ActivityGroupLookupItemAsync(Me.ID, False)
                If lk.Success Then
                    Me.LKViewModel = New LKActivityGroupViewModel With {.LKActivityGroupModel = lk.Model}
                    Await Me.LoadLookups()
                End If
                Return lk
            End Using
        End If
        Return New ServerReplyContext

    End Function

#Region "CRUD Methods"
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim retVal As ServerReplyContext
        Dim dataProxy As ActivityGroupProxy
        Dim lkVC As LKActivityGroupViewModelCollection

        ' Validation happens before any screen-progress UI is started, so a rejected save returns
        ' without showing it.
        retVal = Me.OKToSave()
        If Not retVal.Success Then
            Return retVal
        End If

        ' Saving the record
        Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)
        retVal = Await Me.BeforeUpdateUserCode()

        If retVal.Success Then
            dataProxy = New ActivityGroupProxy()
            ' The proxy is called only when the item has a pending add, change or delete;
            ' otherwise the reply from BeforeUpdateUserCode is returned.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then
                Me.UpdateStages += 1
                retVal = Await dataProxy.UpdateActivityGroupAsync(Me.ItemModel, False)
                Me.UpdateProgress += 1

                If retVal.Success Then
                    ' Update Successful!

                    ' Update Ensemble Data Entry Form
                    lkVC = Nothing
                    ' The console's collection is reused only when it currently holds
                    ' activity-group lookups; otherwise lkVC stays Nothing and only the sync step
                    ' runs.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKActivityGroupViewModelCollection Then
                        lkVC = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    retVal = Await Me.AfterUpdateUserCode()
                    If retVal.Success Then
                        ' UpdateLKData reads the item's WasAdded, WasModified and WasDeleted
                        ' state, so it runs before AcceptAllChanges.
                        Me.Modified = False

                        Await Me.UpdateLKData(dataProxy, lkVC)

                        If lkVC IsNot Nothing Then
                            lkVC.RefreshLookupList()
                        End If

                        RaisePropertyChanged("LKViewModel")
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        ' This runs on every path past OKToSave, including failed hooks or updates, so the
        ' progress UI is always closed.
        Me.EndScreenUpdate()

        Return retVal
    End Function

    ''' <summary>
    ''' Sends a sync record built from the current property values. When a collection is given, it
    ''' also mirrors the change there: an added record appends a new lookup entry, a modified one
    ''' gets its entry's model replaced by ID match, and a deleted one is removed.
    ''' </summary>
    Public Async Function UpdateLKData(ActivityGroupProxy As ActivityGroupProxy, LKActivityGroupViewModelCollection As LKActivityGroupViewModelCollection) As Task
        Dim syncModel As syncActivityGroupModel
        Dim saveSyncModel As syncActivityGroupModel
        Dim lkctx As ServerLKModelReplyContext(Of LKActivityGroupModel)
        Dim lkModel As LKActivityGroupModel
        Dim collectionLK As LKActivityGroupViewModel
        Dim existingLK As LKActivityGroupViewModel

        If Me.ItemModel.WasAddedOrModified Then
            syncModel = New syncActivityGroupModel()
            syncModel.ActivityGroup = Me.ActivityGroup
            syncModel.ActivityGroupDsc = Me.ActivityGroupDsc
            syncModel.Archive = Me.Archive
            saveSyncModel = syncModel

            Await ActivityGroupProxy.UpdateActivityGroupToSyncAsync(True, saveSyncModel, False)

            If LKActivityGroupViewModelCollection IsNot Nothing Then
                ' The lookup record is re-read from the server so the collection entry matches the
                ' server's lookup form of the saved record.
                lkctx = Await ActivityGroupProxy.ActivityGroupLookupItemAsync(Me.ActivityGroup, False)
                If lkctx.Success AndAlso lkctx.Model IsNot Nothing Then
                    lkModel = lkctx.Model
                    ' A new entry is appended only when the collection's list exists; a modified
                    ' record with no matching entry is left alone.
                    If Me.ItemModel.WasAdded() Then
                        If LKActivityGroupViewModelCollection.vmLK IsNot Nothing Then
                            LKActivityGroupViewModelCollection.vmLK.Add(New LKActivityGroupViewModel With {.LKActivityGroupModel = lkModel})
                        End If
                    Else
                        ' in this case, Me.ItemModel.WasModified()
                        existingLK = LKActivityGroupViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.ActivityGroup).FirstOrDefault
                        If existingLK IsNot Nothing Then
                            existingLK.LKActivityGroupModel = lkModel
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            collectionLK = Nothing

            If LKActivityGroupViewModelCollection IsNot Nothing Then
                ' The entry is found by ID before the delete sync so it can be removed from the
                ' visible list.
                collectionLK = LKActivityGroupViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.ActivityGroup).FirstOrDefault
                lkModel = If(collectionLK Is Nothing, Nothing, collectionLK.LKActivityGroupModel)
                LKActivityGroupViewModelCollection.vmLK.Remove(collectionLK)
            End If

            ' The delete sync is sent whether or not a collection was supplied.
            Await ActivityGroupProxy.DeleteActivityGroupToSyncAsync(True, Me.ActivityGroup, False)
        End If
    End Function

    ''' <summary>
    ''' Overload for callers with no lookup collection: it only pushes the add/modify or delete
    ''' sync.
    ''' </summary>
    Public Async Function UpdateLKData(ActivityGroupProxy As ActivityGroupProxy) As Task
        Dim syncModel As syncActivityGroupModel
        Dim saveSyncModel As syncActivityGroupModel

        If Me.ItemModel.WasAddedOrModified Then
            syncModel = New syncActivityGroupModel()
            syncModel.ActivityGroup = Me.ActivityGroup
            syncModel.ActivityGroupDsc = Me.ActivityGroupDsc
            syncModel.Archive = Me.Archive
            saveSyncModel = syncModel

            Await ActivityGroupProxy.UpdateActivityGroupToSyncAsync(True, saveSyncModel, False)

        ElseIf Me.ItemModel.WasDeleted Then
            Await ActivityGroupProxy.DeleteActivityGroupToSyncAsync(True, Me.ActivityGroup, False)
        End If
    End Function
#End Region

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Dim dataProxy As ActivityGroupProxy
        Dim lk As ServerLKModelListReplyContext(Of LKActivityGroupModel)
        Dim lkVM As LKActivityGroupViewModel
        Dim lkList As List(Of LKActivityGroupViewModel)

        ' LookupsLoaded is set before the first await, so a call made while loading is still
        ' running does not start a second load.
        If Not Me.LookupsLoaded Then
            ' load lookups if not already loaded
            Me.LookupsLoaded = True

            dataProxy = New ActivityGroupProxy()
            ' ConfigureAwait(False) lets the rest of this method, including the change
            ' notifications below, continue off the calling thread.
            lk = Await dataProxy.ActivityGroupLookupAsync("", False).ConfigureAwait(False)

            lkList = New List(Of LKActivityGroupViewModel)()
            If lk.Success Then
                For Each lkModel In lk.ModelList
                    lkVM = New LKActivityGroupViewModel With {.LKActivityGroupModel = lkModel}
                    lkList.Add(lkVM)
                Next
                ActivityGroupLK = lkList
            Else
                ' A failed fetch leaves an empty list rather than Nothing, so
                ' AvailableActivityGroupLK then returns an empty list.
                ActivityGroupLK = New List(Of LKActivityGroupViewModel)()
            End If

            RaisePropertyChanged(NameOf(AvailableActivityGroupLK))
            RaisePropertyChanged("ActivityGroup_DisplayName")
            RaisePropertyChanged("ActivityGroup_DisplayName")
        End If

        ' Always returns True, which GetItem stores in LookupsLoaded.
        Return True
    End Function

End Class
