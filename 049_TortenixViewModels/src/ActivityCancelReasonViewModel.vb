' Presents one activity cancel reason record on a record-card form. It exposes the record's ID and
' description, each with label, visibility and tooltip properties that defer to user hooks first.
' Getters read from the loaded item model and fall back to the lookup view model, so a card can
' show values before the full record is fetched. GetItem loads the record through
' ActivityCancelReasonProxy and clears the modified flag. Save sends the changes, runs the user
' hooks, and then UpdateLKData mirrors the change to the sync store and patches the shared lookup
' collection.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Record-card view model over ActivityCancelReasonModel; ItemModel holds the full record and
''' LKViewModel the lighter lookup row.
''' </summary>
Public Class ActivityCancelReasonViewModel
    Inherits RecordCardBaseViewModel(Of ActivityCancelReasonModel)
    '------------------------------------------------------------------------------------
    ' Maps to table tblActivityCancelReason
    '------------------------------------------------------------------------------------
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Fields"
    '------------------------------------------------------------------------------------
    '   Add any Private fields required for class
    '   NOTE: Any date fields MUST be of type DateTime?
    '------------------------------------------------------------------------------------
    Private WithEvents vmLK As ObservableCollection(Of ILKActivityCancelReasonViewModel)
#End Region
#Region "Constructors"
    '------------------------------------------------------------------------------------
    Public Sub New()
        ' Parameterless form used by the designer and by ActivityCancelReasonViewModel_DesignMode;
        ' no parents are set, so parent-dependent base members have nothing to work with.
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no separate view model is passed, the parent record card doubles as the general
        ' parent view model.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub
#End Region
#Region "Properties"
    '------------------------------------------------------------------------------------



    '------------------------------------------------------------------------------------
    '   with field ID Cannot be read from
    '------------------------------------------------------------------------------------

    <VSEditor("tblActivityCancelReason", "ActivityCancelReason")>
    Public Property ActivityCancelReason As Guid
        Get
            ' Design-time check comes first so designer previews never touch ItemModel or the
            ' lookup.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Full record wins over the lookup row; the lookup is consulted only before GetItem
            ' has set ItemModel.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCancelReason
            ElseIf LKActivityCancelReasonViewModel IsNot Nothing Then
                ' The lookup row stores the key under the column name "ID", not the property name.
                Return LKActivityCancelReasonViewModel.GetValue(Of Guid)("ID")
            End If
            ' With neither source loaded, Nothing converts to an empty Guid for this value type.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' The previous value is captured before the change so PropertyModified can record what
            ' it was.
            Dim oldValue = ItemModel.ActivityCancelReason
            ' ChangePropertyValue writes through to ItemModel by reference and returns True only
            ' when the value actually differed, so the UI is notified just on real changes.
            If ChangePropertyValue(ItemModel.ActivityCancelReason, value, "ActivityCancelReason") Then
                RaisePropertyChanged("ActivityCancelReason")
            End If
            ' Called whether or not the value changed.
            PropertyModified("ActivityCancelReason", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityCancelReason_Label As String
        Get
            Dim lblDsc As String = ""
            ' A label supplied by user code takes priority; otherwise a translated text is looked
            ' up, with "Activity Cancel Reason" as the default.
            If Not UserGetLabelDsc("ActivityCancelReason", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final, and Check applies the view-mode
            ' rule below. Any other result hides the field.
            Select Case UserCodeCheckVisibility("ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_ToolTip As String
        Get
            ' An empty user tooltip falls back to a generic prompt naming the field.
            Dim ToolTip As String = UserDefinedToolTip("ActivityCancelReason")
            If ToolTip = "" Then ToolTip = "Enter ActivityCancelReason"
            Return ToolTip
        End Get
    End Property


    '------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------

    <VSEditor("tblActivityCancelReason", "ActivityCancelReasonDsc", MaxLength:=50)>
    Public Property ActivityCancelReasonDsc As String
        Get
            ' Returns a fixed sample text in the designer so the bound control shows something
            ' readable.
            If Bootstrapper.isDesignMode Then
                Return "(ActivityCancelReasonDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCancelReasonDsc
            ElseIf LKActivityCancelReasonViewModel IsNot Nothing Then
                Return LKActivityCancelReasonViewModel.GetValue(Of String)("ActivityCancelReasonDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely, so binding a cleared control cannot null
            ' the description or mark the record modified.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.ActivityCancelReasonDsc
                If ChangePropertyValue(ItemModel.ActivityCancelReasonDsc, value, "ActivityCancelReasonDsc") Then
                    RaisePropertyChanged("ActivityCancelReasonDsc")
                End If
                PropertyModified("ActivityCancelReasonDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Label As String
        Get
            Dim lblDsc As String = ""
            ' Same label fallback as the ID field, with its own key but the same default text.
            If Not UserGetLabelDsc("ActivityCancelReasonDsc", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("ActivityCancelReasonDsc", "Activity Cancel Reason")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Visible As Boolean
        Get
            ' Unlike the ID field, Check in read-only view mode hides an empty description. For
            ' example, in ViewMode with ActivityCancelReasonDsc = "", this returns False; in edit
            ' mode it returns True.
            Select Case UserCodeCheckVisibility("ActivityCancelReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ActivityCancelReasonDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_ToolTip As String
        Get
            ' The user tooltip overrides the default "Enter ActivityCancelReasonDsc" prompt only
            ' when it is non-empty.
            Dim ToolTip As String = UserDefinedToolTip("ActivityCancelReasonDsc")
            If ToolTip = "" Then ToolTip = "Enter ActivityCancelReasonDsc"
            Return ToolTip
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' The abbreviation comes from user code first. If none is supplied, it is taken from
            ' the lookup row when one exists, or derived from DisplayName otherwise.
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If
            Dim Abbrv As String = GetAbbrv()
            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrv
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------

    '   cannot be marked as read only if defined in datagrid as editable i.e tag="A"
    Public ReadOnly Property DisplayName As String
        Get
            ' A display name from user code wins; otherwise the lookup row's name is used, or the
            ' description when no lookup is set.
            Dim DispName = GetDisplayName()
            If DispName = "" Then
                If LKViewModel Is Nothing Then
                    ' Nothing is turned into "" so the checks that follow can compare strings.
                    DispName = IIf(ActivityCancelReasonDsc Is Nothing, "", ActivityCancelReasonDsc)
                    ' A new record with no description yet shows "Adding New Record" instead of a
                    ' blank title; an existing record with an empty description stays blank.
                    If DispName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        DispName = "Adding New Record"
                    End If
                Else
                    DispName = LKViewModel.DisplayName
                End If
            End If
            Return DispName
        End Get
    End Property

    '------------------------------------------------------------------------------------

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width overrides the default. For example, 1024 gives 1024, while 0
            ' or a negative value gives 800.
            If MyBase.UserGetFormWidth > 0 Then
                Return MyBase.UserGetFormWidth
            End If
            Return 800
        End Get
    End Property

    '------------------------------------------------------------------------------------

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth: a positive user height overrides the default of 300.
            If MyBase.UserGetFormHeight > 0 Then
                Return MyBase.UserGetFormHeight
            End If
            Return 300
        End Get
    End Property

    '------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    '   Lookup Field
    '------------------------------------------------------------------------------------

    Public ReadOnly Property LKActivityCancelReasonViewModel As LKActivityCancelReasonViewModel
        Get
            ' Typed view of the base LKViewModel so getters can call lookup-specific members
            ' without casting at each use.
            Return Me.LKViewModel
        End Get
    End Property


#End Region
#Region "Overridden Methods"

    '------------------------------------------------------------------------------------
    '   This method is run after fields are initialized in New
    '	Override to initialize any lookups if required
    '------------------------------------------------------------------------------------
    Protected Overrides Function SetLookupValues() As Boolean
        ' No lookups need initialising for this record, so success is reported unconditionally.
        Dim result As Boolean = True


        Return result
    End Function

    '------------------------------------------------------------------------------------
    'as soon as the associated item changes, set below to Nothing for any lists
    'that are combined in LK collections with the parent collection
    '------------------------------------------------------------------------------------
    Protected Overrides Sub ClearDependencyLists()
        'set below to Nothing

    End Sub

    '------------------------------------------------------------------------------------
    '   This method is run when item is read before the form is loaded
    '	Override to initialize any lookups if required
    '------------------------------------------------------------------------------------
    Protected Overrides Sub LoadLinkedTables()


    End Sub


    '------------------------------------------------------------------------------------
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routes through the property setter so the ID change is tracked like any user edit;
        ' ItemModel must already exist.
        ActivityCancelReason = ID
    End Sub

    '------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------
    Public Shared ReadOnly Property ActivityCancelReasonViewModel_DesignMode As ActivityCancelReasonViewModel
        Get
            ' Builds a detached instance with empty models for design-time binding; nothing is
            ' fetched from the server.
            Dim outVM As New ActivityCancelReasonViewModel
            outVM.ItemModel = New ActivityCancelReasonModel
            Dim lkModel = New LKActivityCancelReasonModel
            ' The lookup view model wraps the model through its LKActivityCancelReasonModel
            ' property, the same pattern used after real lookups.
            outVM.LKViewModel = New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = lkModel}
            Return outVM
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first because the parameterless overload reads Me.ID when calling the
        ' proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    '------------------------------------------------------------------------------------
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check, so it is kept even when no fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base decides nothing is stale, an empty reply is returned without calling the
        ' server.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        ' Lookups load before BeforeGetItem so hooks and linked tables can rely on them.
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim proxy As New ActivityCancelReasonProxy
        ' A successful reply can still carry no model, which is handled as a not-found failure
        ' below.
        Dim Reply = Await proxy.GetActivityCancelReasonAsync(ID, False)
        If Reply.Success Then
            ' The reply is turned into a failure with an error message naming the ID, so callers
            ' see one consistent failure path.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("ActivityCancelReason with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext
            End If
            ' Order matters: ItemModel must be set before LoadLinkedTables and AfterGetItem, which
            ' work on the loaded record.
            ItemModel = Reply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name tells bindings that every property may have changed.
            RaisePropertyChanged("")
            ' Cleared last so that the loading steps above do not leave the freshly loaded record
            ' flagged as edited.
            Modified = False
        End If
        Return Reply.ToServerReplyContext
    End Function

    '------------------------------------------------------------------------------------
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Fetches only when no lookup view model is set yet, and takes the returned activity cancel
        ' reason lookup row. Otherwise it returns an empty reply.
        If LKViewModel Is Nothing Then
            Using proxy As New ActivityCancelReasonProxy
                Dim Reply = Await proxy.ActivityCancelReasonLookupItemAsync(ID, False)
                If Reply.Success Then
                    LKViewModel = New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = Reply.Model}
                    ' Runs only after a successful fetch; the reply is returned either way.
                    Await LoadLookups()
                End If
                Return Reply
            End Using
        End If
        Return New ServerReplyContext
    End Function

    '------------------------------------------------------------------------------------
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave gates the whole save; if it fails, no screen update starts and its reply is
        ' returned unchanged.
        Dim Reply As ServerReplyContext = OKToSave()
        If Reply.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)
            Reply = Await BeforeUpdateUserCode()
            If Reply.Success Then
                Dim proxy As New ActivityCancelReasonProxy
                ' Only an added, modified or deleted record is sent to the server; otherwise the
                ' reply from BeforeUpdateUserCode is returned.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' One stage is added and then one progress step is counted for the single
                    ' server update, so the screen progress completes.
                    UpdateStages += 1
                    Reply = Await proxy.UpdateActivityCancelReasonAsync(ItemModel, False)
                    UpdateProgress += 1
                    If Reply.Success Then
                        Dim LKCollection As LKActivityCancelReasonViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds this record
                        ' type, so the lookup list is patched only for an activity cancel reason
                        ' collection.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKActivityCancelReasonViewModelCollection Then
                            LKCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKActivityCancelReasonViewModelCollection)
                        End If
                        ' The post-update user hook can still fail the save; in that case Modified
                        ' stays set and no lookup or sync work is done.
                        Reply = Await AfterUpdateUserCode()
                        If Reply.Success Then
                            Modified = False
                            ' Runs before AcceptAllChanges because UpdateLKData relies on the
                            ' WasAdded, WasModified and WasDeleted flags that accepting changes
                            ' would reset.
                            Await UpdateLKData(proxy, LKCollection)
                            ' Rebuilds the visible lookup list after its item has been added or
                            ' replaced.
                            If LKCollection IsNot Nothing Then LKCollection.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            ' Always paired with StartScreenUpdate once OKToSave succeeded, whatever the later
            ' steps returned.
            EndScreenUpdate()
        End If
        Return Reply
    End Function

    '------------------------------------------------------------------------------------
    Public Async Function UpdateLKData(ActivityCancelReasonProxy As ActivityCancelReasonProxy, LKActivityCancelReasonViewModelCollection As LKActivityCancelReasonViewModelCollection) As Task
        ' A sync row is built from the current values and pushed to the sync store. The lookup
        ' collection is then patched with a fresh lookup row read back from the server.
        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncActivityCancelReasonModel With {
                .ActivityCancelReason = ActivityCancelReason,
                .ActivityCancelReasonDsc = ActivityCancelReasonDsc,
                .Archive = Archive}
            Await ActivityCancelReasonProxy.UpdateActivityCancelReasonToSyncAsync(True, syncModel, False)
            ' A null collection skips only the lookup patch; the sync update has already been
            ' sent.
            If LKActivityCancelReasonViewModelCollection IsNot Nothing Then
                Dim Reply = Await ActivityCancelReasonProxy.ActivityCancelReasonLookupItemAsync(ActivityCancelReason, False)
                If Reply.Success AndAlso Reply.Model IsNot Nothing Then
                    Dim lkModel = Reply.Model
                    ' A new record appends a lookup entry, while an edited one replaces the model
                    ' of its existing entry, matched by ID.
                    If ItemModel.WasAdded Then
                        If LKActivityCancelReasonViewModelCollection.vmLK IsNot Nothing Then
                            LKActivityCancelReasonViewModelCollection.vmLK.Add(New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = lkModel})
                        End If
                    Else
                        ' If no entry has this ID, nothing is replaced.
                        Dim lkVM = LKActivityCancelReasonViewModelCollection.vmLK.Where(Function(lk) lk.ID = ActivityCancelReason).FirstOrDefault
                        If lkVM IsNot Nothing Then lkVM.LKActivityCancelReasonModel = lkModel
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim lkVM As LKActivityCancelReasonViewModel = Nothing
            If LKActivityCancelReasonViewModelCollection IsNot Nothing Then
                ' The entry is removed locally first, and the sync store is then told to delete
                ' the ID.
                lkVM = LKActivityCancelReasonViewModelCollection.vmLK.Where(Function(lk) lk.ID = ActivityCancelReason).FirstOrDefault
                Dim lkModel = lkVM.LKActivityCancelReasonModel
                LKActivityCancelReasonViewModelCollection.vmLK.Remove(lkVM)
            End If
            ' The sync delete is sent even when no lookup collection was supplied.
            Await ActivityCancelReasonProxy.DeleteActivityCancelReasonToSyncAsync(True, ActivityCancelReason, False)
        End If
    End Function

    '------------------------------------------------------------------------------------
    Public Async Function UpdateLKData(ActivityCancelReasonProxy As ActivityCancelReasonProxy) As Task
        ' Overload for callers with no lookup collection: it sends only the sync update or delete,
        ' chosen by the same WasAddedOrModified and WasDeleted flags.
        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncActivityCancelReasonModel With {
                .ActivityCancelReason = ActivityCancelReason,
                .ActivityCancelReasonDsc = ActivityCancelReasonDsc,
                .Archive = Archive}
            Await ActivityCancelReasonProxy.UpdateActivityCancelReasonToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' A record that was neither added, modified nor deleted sends nothing.
            Await ActivityCancelReasonProxy.DeleteActivityCancelReasonToSyncAsync(True, ActivityCancelReason, False)
        End If
    End Function

    '------------------------------------------------------------------------------------
    '		used to test status of lookups
    '------------------------------------------------------------------------------------
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This record has no dependent lookups, so they are marked loaded at once and the task
        ' completes synchronously with True.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    '------------------------------------------------------------------------------------
    'Keep ALL user code within the partial method and none in the SAVE method
    '		Save method changes will be overwritten.
    'else changes will be lost
    '------------------------------------------------------------------------------------
#End Region
End Class
