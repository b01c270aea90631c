' Presents one Activity record to a record-card form. The editable fields Activity, ActivityDsc,
' ActivityGroup and DefaultSubject read from ItemModel when it is loaded and from the
' LKActivityViewModel otherwise. Each field has label, visibility and tool-tip companions that try
' user overrides before falling back to defaults. GetItem loads the group and subject lists
' through LoadLookups, then fetches the record through ActivityProxy and replaces ItemModel. The
' _IsChecked and lookup-field properties map an optional Guid onto an entry of ActivityGroupLK or
' SubjectLK and cache the resolved entry in a private field. Save sends a changed ItemModel to the
' server, and UpdateLKData then pushes a sync copy and patches the console's
' LKActivityViewModelCollection.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Core.ViewModels

''' <summary>
''' ItemModel, LKViewModel, Modified, ViewMode and the User* hooks come from
''' RecordCardBaseViewModel(Of ActivityModel). Every data getter below checks
''' Bootstrapper.isDesignMode first and returns fixed values without touching ItemModel.
''' </summary>
Public Class ActivityViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ActivityModel)

#Region "Simple Properties"

#Region "Activity"
    ''' <summary>
    ''' The getter cascades from design mode, to the loaded ItemModel, to the "ID" value of the
    ''' LKActivityViewModel. A card that only has its LK view model attached can therefore show its
    ''' key before GetItem has filled ItemModel.
    ''' </summary>
    <VSEditor("tblActivity", "Activity")>
    Public Property Activity As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Activity
            ElseIf LKActivityViewModel IsNot Nothing Then
                Return LKActivityViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(ByVal value As Guid)
            ' The setter dereferences ItemModel, so a model must be loaded. PropertyModified
            ' always receives the prior value. The change notification is raised only when
            ' ChangePropertyValue reports that the value changed.
            Dim oldValue As Guid = Me.ItemModel.Activity
            If ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                RaisePropertyChanged("Activity")
            End If
            PropertyModified("Activity", oldValue, True)

        End Set
    End Property
#End Region
#Region "Activity Dependant Properties"

    Public ReadOnly Property Activity_Label As String
        Get
            Dim prompt As String = ""
            ' When UserGetLabelDsc returns False, the label falls back to
            ' EnsembleViewModel.GetTextString with a key and a default text. Every _Label property
            ' below follows this pattern.
            If Not UserGetLabelDsc("Activity", prompt) Then
                prompt = EnsembleViewModel.GetTextString("Activity", "Activity")
            End If

            Return prompt
        End Get
    End Property


    Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force the field visible or hidden. UseDefault shows the
            ' key in both view and edit mode, and any other enum value hides it.
            Select Case UserCodeCheckVisibility("Activity")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property


    Public ReadOnly Property Activity_ToolTip As String
        Get
            ' A user-defined tool tip is used unless it equals "", in which case the fixed prompt
            ' is returned.
            Dim toolTip As String = Me.UserDefinedToolTip("Activity")
            If toolTip = "" Then
                toolTip = "Enter Activity"
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region "ActivityDsc"
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            ' This follows the same cascade as Activity, reading the "ActivityDsc" column from the
            ' LK view model when no ItemModel is loaded.
            If Bootstrapper.isDesignMode Then
                Return "(ActivityDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            ElseIf LKActivityViewModel IsNot Nothing Then
                Return LKActivityViewModel.GetValue(Of String)("ActivityDsc")
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored: the model keeps its description and no modification is
            ' recorded.
            If value IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.ActivityDsc
                If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    RaisePropertyChanged("ActivityDsc")
                End If
                PropertyModified("ActivityDsc", oldValue, True)


            End If
        End Set
    End Property
#End Region

#Region "ActivityDsc Dependant Properties"
    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim prompt As String = ""
            If Not UserGetLabelDsc("ActivityDsc", prompt) Then
                prompt = EnsembleViewModel.GetTextString("ActivityDsc", "Activity")
            End If

            Return prompt
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In view mode, the default hides the row when the description is "". In
                        ' edit mode the row is always shown so the user can fill it.
                        Return If(ActivityDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityDsc")
            If toolTip = "" Then
                toolTip = "Enter ActivityDsc"
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region "ActivityGroup"
    <VSEditor("tblActivity", "ActivityGroup")>
    Public Property ActivityGroup As Guid?
        Get
            ' A missing group comes back as Nothing, so HasValue on this property drives
            ' ActivityGroup_IsChecked and the view-mode visibility rule.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityGroup.HasValue Then
                    Return ItemModel.ActivityGroup
                Else
                    Return Nothing
                End If
            ElseIf LKActivityViewModel IsNot Nothing Then
                Return LKActivityViewModel.GetValue(Of Guid?)("ActivityGroup")
            End If


        End Get
        Set(ByVal value As Guid?)
            ' Assigning Nothing clears the optional group. Like the Activity setter, this
            ' dereferences ItemModel and always calls PropertyModified.
            Dim oldValue As Guid? = Me.ItemModel.ActivityGroup
            If ChangePropertyValue(ItemModel.ActivityGroup, value, "ActivityGroup") Then
                RaisePropertyChanged("ActivityGroup")
            End If
            PropertyModified("ActivityGroup", oldValue, True)

        End Set
    End Property


#End Region

#Region "Activity Group Dependant Properties"

    Public ReadOnly Property ActivityGroup_Label As String
        Get
            Dim prompt As String = ""
            If Not UserGetLabelDsc("ActivityGroup", prompt) Then
                prompt = EnsembleViewModel.GetTextString("ActivityGroup", "Activity Group")
            End If

            Return prompt
        End Get
    End Property

    ''' <summary>
    ''' Maps the optional group onto a check box, where checked means a group Guid is present.
    ''' </summary>
    Public Property ActivityGroup_IsChecked As Boolean
        Get
            Return ActivityGroup.HasValue

        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ActivityGroup.HasValue
            ' Unchecking clears ActivityGroup through its setter. Checking picks the first
            ' non-archived group. Example: with groups A (archived) and B, B is assigned through
            ' ActivityGroup_ActivityGroupLK, whose setter writes B's ID to ActivityGroup and sets
            ' Modified.
            If value = False Then
                ActivityGroup = Nothing
            Else
                ' AvailableActivityGroupLK is Nothing until LoadLookups has filled
                ' ActivityGroupLK, so checking the box expects lookups to be loaded. When no
                ' non-archived group exists, a message is shown and ActivityGroup stays Nothing,
                ' so the next read returns unchecked.
                If AvailableActivityGroupLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " + ActivityGroup_Label, "No 'Activity Groups' found. Please close this form and define at least one 'Activity Group' in order to select this option")
                Else
                    ActivityGroup_ActivityGroupLK = AvailableActivityGroupLK(0)
                    RaisePropertyChanged("ActivityGroup_ActivityGroupLK")
                End If
            End If
            ' These notifications go out on every set, even when nothing changed, because the
            ' view-mode visibility depends on whether a group is present.
            RaisePropertyChanged("ActivityGroup_IsChecked")
            RaisePropertyChanged("ActivityGroup_Visible")
            PropertyModified("ActivityGroup_IsChecked", oldValue, True)


        End Set
    End Property

    Public ReadOnly Property ActivityGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroup")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In view mode, the group row is hidden when no group is set.
                        Return If(Not ActivityGroup.HasValue, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityGroup")
            If toolTip = "" Then
                toolTip = "Enter ActivityGroup"
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "DefaultSubject"
    ''' <summary>
    ''' Mirrors ActivityGroup: an optional subject Guid read from ItemModel, or from the
    ''' "DefaultSubject" column of the LKActivityViewModel.
    ''' </summary>
    <VSEditor("tblActivity", "DefaultSubject")>
    Public Property DefaultSubject As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DefaultSubject.HasValue Then
                    Return ItemModel.DefaultSubject
                Else
                    Return Nothing
                End If
            ElseIf LKActivityViewModel IsNot Nothing Then
                Return LKActivityViewModel.GetValue(Of Guid?)("DefaultSubject")
            End If


        End Get
        Set(ByVal value As Guid?)
            ' The setter needs a loaded ItemModel and records the prior value through
            ' PropertyModified whether or not the value changed.
            Dim oldValue As Guid? = Me.ItemModel.DefaultSubject
            If ChangePropertyValue(ItemModel.DefaultSubject, value, "DefaultSubject") Then
                RaisePropertyChanged("DefaultSubject")
            End If
            PropertyModified("DefaultSubject", oldValue, True)

        End Set
    End Property


#End Region

#Region "Defalt Subject Dependant Porperties"


    Public ReadOnly Property DefaultSubject_Label As String
        Get
            Dim prompt As String = ""
            If Not UserGetLabelDsc("DefaultSubject", prompt) Then
                prompt = EnsembleViewModel.GetTextString("DefaultSubject", "Default Subject")
            End If

            Return prompt
        End Get
    End Property

    Public Property DefaultSubject_IsChecked As Boolean
        Get
            Return DefaultSubject.HasValue

        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DefaultSubject.HasValue
            ' Works like ActivityGroup_IsChecked but against AvailableSubjectLK. Checking selects
            ' the first non-archived subject through DefaultSubject_SubjectLK, or shows a message
            ' when there are none. Unchecking clears DefaultSubject.
            If value = False Then
                DefaultSubject = Nothing
            Else
                If AvailableSubjectLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " + DefaultSubject_Label, "No '" + "Subject" + "s" + "' found. Please close this form and define at least one '" + "Subject" + "' in order to select this option")
                Else
                    DefaultSubject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged("DefaultSubject_SubjectLK")
                End If
            End If
            RaisePropertyChanged("DefaultSubject_IsChecked")
            RaisePropertyChanged("DefaultSubject_Visible")
            PropertyModified("DefaultSubject_IsChecked", oldValue, True)


        End Set
    End Property

    Public ReadOnly Property DefaultSubject_Visible As Boolean
        Get
            ' Same rule as ActivityGroup_Visible, keyed on DefaultSubject: view mode hides the row
            ' when no subject is set.
            Select Case UserCodeCheckVisibility("DefaultSubject")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        Return If(Not DefaultSubject.HasValue, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultSubject_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("DefaultSubject")
            If toolTip = "" Then
                toolTip = "Enter DefaultSubject"
            End If
            Return toolTip
        End Get
    End Property

#End Region

#End Region


#Region "Behavior Properties"

#Region "Abbreviated Dsc"
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                ' GetAbbrv supplies an override. When it returns "", the abbreviation comes from
                ' the attached LK view model if there is one. Otherwise
                ' CoreFunctions.GetAbbreviation derives it from DisplayName.
                Dim abbrv As String = GetAbbrv()
                If abbrv = "" Then
                    If Me.LKViewModel Is Nothing Then
                        abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        abbrv = Me.LKViewModel.AbbrvDsc
                    End If

                End If
                Return abbrv
            End If

        End Get
    End Property
#End Region

#Region "Display Name"
    Public ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName wins when it returns non-empty text. Otherwise, with no LK view
            ' model, the name is ActivityDsc, with Nothing treated as "". Example: a newly added
            ' record whose ActivityDsc is still Nothing shows "Adding New Record", while a loaded
            ' record with no description shows "". With an LK view model attached, its DisplayName
            ' is used instead.
            Dim dspText As String = GetDisplayName()
            If dspText = "" Then
                If Me.LKViewModel Is Nothing Then
                    dspText = CoreFunctions.IIf(ActivityDsc Is Nothing, "", ActivityDsc)
                    If dspText = "" Then
                        If Me.ItemModel IsNot Nothing Then
                            If Me.ItemModel.isAdded Then
                                dspText = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    dspText = Me.LKViewModel.DisplayName
                End If
            End If
            Return dspText
        End Get
    End Property
#End Region

#Region "Form Height Width"

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A user width above zero is used. Zero or a negative value falls back to 800.
            If MyBase.UserGetFormWidth > 0 Then
                Return MyBase.UserGetFormWidth
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for the height: a positive user value is used, otherwise 350.
            If MyBase.UserGetFormHeight > 0 Then
                Return MyBase.UserGetFormHeight
            Else
                Return 350
            End If
        End Get
    End Property

#End Region


#Region "vm Lookup Instance"

    Private Property vmLK As ObservableCollection(Of ILKActivityViewModel)
    ''' <summary>
    ''' This is a typed view of the base LKViewModel. It is Nothing when no LK view model is
    ''' attached, and CType throws InvalidCastException if a different view-model type was assigned.
    ''' </summary>
    Public ReadOnly Property LKActivityViewModel As LKActivityViewModel
        Get
            Return (CType(LKViewModel, LKActivityViewModel))
        End Get

    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' This constructor is used by the design-mode factory; the parent view models stay unset.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit ViewModel, the parent record card also serves as ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' No lookup values need applying for an activity, so this reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim ret As Boolean = True
        Return ret
    End Function

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Activity has no linked tables. GetItem still calls this hook after a fetch, between
    ''' assigning ItemModel and AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' This routes through the Activity setter, so ItemModel must exist and the change is
        ' recorded through PropertyModified.
        Activity = ID
    End Sub

#End Region

#Region "Designer Property"

    Public Shared ReadOnly Property ActivityViewModel_DesignMode As ActivityViewModel
        Get

            ' Builds a view model around an empty ActivityModel and an LKActivityViewModel
            ' wrapping an empty LKActivityModel, so both sources the getters read from are
            ' present. Each read returns a new instance.
            Dim ActivityViewModel As ActivityViewModel = New ActivityViewModel
            Dim ActivityModel As Tortenix.Models.ActivityModel = New Tortenix.Models.ActivityModel
            ActivityViewModel.ItemModel = ActivityModel


            Dim LKActivityModel As Tortenix.Models.LKActivityModel = New Tortenix.Models.LKActivityModel
            Dim vmLK As New ViewModels.LKActivityViewModel
            vmLK.LKActivityModel = LKActivityModel
            ActivityViewModel.LKViewModel = vmLK
            Return ActivityViewModel
        End Get

    End Property


#End Region


#End Region

#Region "Complex Properties"
    Public ReadOnly Property ActivityGroupDsc As String
        Get
            ' Searches the full ActivityGroupLK, archived groups included, so a record still shows
            ' a group that has since been archived. Returns "" when the list is not loaded or no
            ' entry's ID matches ActivityGroup.
            If ActivityGroupLK Is Nothing Then
                Return ""
            End If
            If ActivityGroupLK.Any(Function(lk) lk.ID = ActivityGroup) Then
                Return ActivityGroupLK.FirstOrDefault(Function(lk) lk.ID = ActivityGroup).ActivityGroupDsc

            End If
            Return ""
        End Get
    End Property


#End Region

#Region "Override: Save, GetItem, LoadLookups"
    Public Async Overrides Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The key is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Async Overrides Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' UpdateRequired decides whether to fetch. When it returns False, the current model stays
        ' and a new ServerReplyContext is returned without a server call.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        ' Lookups load before the record, so the group and subject lookup properties can resolve
        ' when all bindings are refreshed below. LoadLookups returns at once if they are already
        ' loaded.
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim ActivityProxy As New ActivityProxy
        Dim retContext As ServerModelReplyContext(Of Tortenix.Models.ActivityModel) = Await ActivityProxy.GetActivityAsync(Me.ID, False)
        If retContext.Success Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found message with the ID, so callers only need to check Success.
            If retContext.Model Is Nothing Then
                retContext.ResultInformation = ""
                retContext.Success = False
                retContext.ErrorContext = New ErrorContext(String.Format("Activity with ID {0} not found", Me.ID), "", "")
                Return retContext.ToServerReplyContext
            Else
                ' ItemModel is replaced, then the hooks run, then RaisePropertyChanged with an
                ' empty name refreshes every binding. Modified is cleared last so that loading
                ' does not count as an edit.
                Me.ItemModel = retContext.Model
                LoadLinkedTables()
                AfterGetItem()
                MyBase.RaisePropertyChanged("")
                MyBase.Modified = False
            End If
        End If
        ' A failed server reply is passed back unchanged, and ItemModel keeps its previous value.
        Return retContext.ToServerReplyContext


    End Function

    Public Async Overrides Function GetLookupItem() As Task(Of ServerReplyContext)
        Dim retContext As ServerLKModelReplyContext(Of Tortenix.Models.LKActivityModel)
        ' This only fetches when no LK view model is attached. An existing one is kept, and a new
        ' ServerReplyContext is returned.
        If Not LKViewModel Is Nothing Then Return New ServerReplyContext
        Using activityProxy As New ActivityProxy
            retContext = Await activityProxy.ActivityLookupItemAsync(ID, False)
            If retContext.Success Then
                ' On success, the returned model is wrapped, attached and followed by LoadLookups.
                ' On failure, LKViewModel stays Nothing and the failed context is returned after
                ' the Using block disposes the proxy.
                LKViewModel = New LKActivityViewModel With {.LKActivityModel = retContext.Model}
                Await LoadLookups()
            End If
        End Using


        Return retContext
    End Function

    Public Async Overrides Function Save() As Task(Of ServerReplyContext)
        ' OKToSave gates the whole save. A failure returns before StartScreenUpdate, so no
        ' EndScreenUpdate is needed on that path.
        Dim ret As ServerReplyContext = OKToSave()

        If Not ret.Success Then
            Return ret
        End If

        StartScreenUpdate($"Updating {DisplayName}", 0)
        ' BeforeUpdateUserCode can stop the save by returning an unsuccessful context. That
        ' context is returned after EndScreenUpdate.
        ret = Await BeforeUpdateUserCode()

        If ret.Success Then
            Dim ActivityProxy As New ActivityProxy
            ' A model that is not added, modified or deleted skips the server call, and the
            ' successful context from the hook is returned.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' UpdateStages is raised before the server call and UpdateProgress after it, one
                ' step each per save.
                UpdateStages += 1
                ret = Await ActivityProxy.UpdateActivityAsync(Me.ItemModel, False)

                UpdateProgress += 1

                If ret.Success = True Then
                    Dim Activitykvm As LKActivityViewModelCollection = Nothing
                    ' The console's collection is used only when it holds activity entries.
                    ' Otherwise Activitykvm stays Nothing, and UpdateLKData only talks to the sync
                    ' store.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKActivityViewModelCollection Then
                        Activitykvm = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKActivityViewModelCollection)
                    End If
                    ' AfterUpdateUserCode runs after the server accepted the change. If it fails,
                    ' Modified stays set and the lookup data is not refreshed, even though the
                    ' server update has already happened.
                    ret = Await AfterUpdateUserCode()

                    If ret.Success = True Then
                        ' UpdateLKData is awaited before RefreshLookupList, so the refresh sees
                        ' the appended or patched entry. ItemModel.AcceptAllChanges comes last,
                        ' after UpdateLKData has read the model's WasAdded, WasAddedOrModified and
                        ' WasDeleted state.
                        MyBase.Modified = False
                        Await UpdateLKData(ActivityProxy, Activitykvm)
                        If Activitykvm IsNot Nothing Then
                            Activitykvm.RefreshLookupList()
                        End If
                        MyBase.RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()

                    End If


                End If
            End If
        End If
        ' Runs on every path that passed OKToSave, whether the save succeeded or failed.
        EndScreenUpdate()
        Return ret
    End Function
    ''' <summary>
    ''' Keeps the sync store, and an optional LKActivityViewModelCollection, in step with the record
    ''' just saved.
    ''' </summary>
    Public Async Function UpdateLKData(ActivityProxy As ActivityProxy, LKActivityViewModelCollection As LKActivityViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' For an added or modified record, the fields, including the inherited Archive flag,
            ' are copied one by one into a syncActivityModel and sent with
            ' UpdateActivityToSyncAsync. The reply is not inspected.
            Dim syncActivityModel As New syncActivityModel

            syncActivityModel.Activity = Me.Activity

            syncActivityModel.ActivityDsc = Me.ActivityDsc

            syncActivityModel.ActivityGroup = Me.ActivityGroup

            syncActivityModel.DefaultSubject = Me.DefaultSubject

            syncActivityModel.Archive = Me.Archive

            Await ActivityProxy.UpdateActivityToSyncAsync(True, syncActivityModel, False)
            If LKActivityViewModelCollection IsNot Nothing Then
                ' The LK entry is fetched again by the record's ID, so the collection receives the
                ' server's LKActivityModel rather than one built locally.
                Dim lkRet As ServerLKModelReplyContext(Of LKActivityModel) = Await ActivityProxy.ActivityLookupItemAsync(Me.Activity, False)
                If lkRet.Success AndAlso lkRet.Model IsNot Nothing Then
                    Dim lkMod = lkRet.Model
                    ' A new record appends an entry, but only when vmLK exists. An existing record
                    ' has the model of its entry with the matching ID replaced in place. When no
                    ' entry matches, the collection is left untouched.
                    If ItemModel.WasAdded Then
                        If LKActivityViewModelCollection.vmLK IsNot Nothing Then
                            LKActivityViewModelCollection.vmLK.Add(New LKActivityViewModel With {.LKActivityModel = lkMod})
                        End If
                    Else
                        Dim ActivitylkViewModel As LKActivityViewModel = LKActivityViewModelCollection.vmLK.Where(Function(lk) lk.ID = Activity).FirstOrDefault()
                        If ActivitylkViewModel IsNot Nothing Then
                            ActivitylkViewModel.LKActivityModel = lkMod
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim ActivityLKViewModel As LKActivityViewModel = Nothing
            Dim lkMod As LKActivityModel
            If LKActivityViewModelCollection IsNot Nothing Then
                ' For a deleted record, its entry is found by ID and removed from the collection
                ' before the delete is sent to the sync store.
                ActivityLKViewModel = LKActivityViewModelCollection.vmLK.Where(Function(lk) lk.ID = Activity).FirstOrDefault()
                lkMod = ActivityLKViewModel.LKActivityModel
                LKActivityViewModelCollection.vmLK.Remove(ActivityLKViewModel)
            End If
            Await ActivityProxy.DeleteActivityToSyncAsync(True, Activity, False)

        End If

    End Function
    ''' <summary>
    ''' Performs the same sync-store update or delete without patching any collection, for callers
    ''' that have no console list.
    ''' </summary>
    Public Async Function UpdateLKData(ActivityProxy As ActivityProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim syncActivityModel As New syncActivityModel

            syncActivityModel.Activity = Me.Activity

            syncActivityModel.ActivityDsc = Me.ActivityDsc

            syncActivityModel.ActivityGroup = Me.ActivityGroup

            syncActivityModel.DefaultSubject = Me.DefaultSubject

            syncActivityModel.Archive = Me.Archive

            Await ActivityProxy.UpdateActivityToSyncAsync(True, syncActivityModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await ActivityProxy.DeleteActivityToSyncAsync(True, Activity, False)
        End If
    End Function

    Public Async Overrides Function LoadLookups() As Task(Of Boolean)
        ' LookupsLoaded is set before the first await. A second call made while this one is still
        ' loading therefore returns True at once instead of loading again.
        If LookupsLoaded Then Return True
        LookupsLoaded = True
        Dim ActivityGroupProxy As New ActivityGroupProxy

        ' ConfigureAwait(False) means the rest of the method does not have to resume on the
        ' caller's synchronization context.
        Dim lstActivityGroupServerLK As ServerLKModelListReplyContext(Of LKActivityGroupModel) = Await ActivityGroupProxy.ActivityGroupLookupAsync("", False).ConfigureAwait(False)
        Dim lkGroupvm As LKActivityGroupViewModel
        Dim lstActivityGroupLK As New List(Of LKActivityGroupViewModel)
        ' Each LKActivityGroupModel is wrapped in an LKActivityGroupViewModel. A failed reply
        ' leaves an empty list rather than Nothing, so AvailableActivityGroupLK.Count can be read
        ' afterwards.
        If lstActivityGroupServerLK.Success Then
            For Each lk In lstActivityGroupServerLK.ModelList
                lkGroupvm = New LKActivityGroupViewModel
                lkGroupvm.LKActivityGroupModel = lk
                lstActivityGroupLK.Add(lkGroupvm)
            Next
            ActivityGroupLK = lstActivityGroupLK
        Else
            ActivityGroupLK = New List(Of LKActivityGroupViewModel)()
        End If
        ' Notifies the bindings that read the new group list.
        RaisePropertyChanged("AvailableActivityGroupLK")
        RaisePropertyChanged("ActivityGroup_DisplayName")
        RaisePropertyChanged("ActivityGroup_DisplayName")

        Dim subjectProxy As New SubjectProxy

        Dim lstSubjectServerLK As ServerLKModelListReplyContext(Of LKSubjectModel) = Await subjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
        Dim lkSubjectvm As LKSubjectViewModel
        Dim lstSubjectLK As New List(Of LKSubjectViewModel)
        ' Subjects load the same way: each LKSubjectModel is wrapped, and a failed reply leaves an
        ' empty list.
        If lstSubjectServerLK.Success Then
            For Each lk In lstSubjectServerLK.ModelList
                lkSubjectvm = New LKSubjectViewModel
                lkSubjectvm.LKSubjectModel = lk
                lstSubjectLK.Add(lkSubjectvm)
            Next
            SubjectLK = lstSubjectLK
        Else
            SubjectLK = New List(Of LKSubjectViewModel)()
        End If
        ' Notifies the subject-based bindings.
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")
        RaisePropertyChanged("DefaultSubject_DisplayName")

        ' Always reports success. A failed lookup shows only as an empty list.
        Return True

    End Function


#End Region

#Region "Lookup properties"

    ''' <summary>
    ''' Holds the full list from LoadLookups, archived groups included, and is used to resolve a
    ''' stored group ID.
    ''' </summary>
    Public Property ActivityGroupLK As List(Of LKActivityGroupViewModel)

    ''' <summary>
    ''' Returns the non-archived subset for picking, built as a new list on each read. Example:
    ''' three groups with one archived give a two-item list. Returns Nothing before lookups load.
    ''' </summary>
    Public ReadOnly Property AvailableActivityGroupLK As List(Of LKActivityGroupViewModel)
        Get
            If ActivityGroupLK IsNot Nothing Then
                Return ActivityGroupLK.Where(Function(x) x.Archive = False).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds the full subject list from LoadLookups, archived subjects included.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Returns the non-archived subjects as a new list on each read, or Nothing before lookups
    ''' load.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If SubjectLK IsNot Nothing Then
                Return SubjectLK.Where(Function(x) x.Archive = False).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Lookup Field Properties"

    ''' <summary>
    ''' Caches the result of resolving ActivityGroup against ActivityGroupLK.
    ''' </summary>
    Private m_ActivityGroup_ActivityGroupLK As LKActivityGroupViewModel
    Public Property ActivityGroup_ActivityGroupLK As LKActivityGroupViewModel
        Get
            If ActivityGroup Is Nothing Then
                Return Nothing
            End If
            If ActivityGroupLK Is Nothing Then
                Return Nothing
            End If
            ' The list is rescanned only when the cache is empty or its ID no longer equals
            ' ActivityGroup, so repeated reads by the display properties below skip the loop. The
            ' scan stops at the first matching ID.
            If m_ActivityGroup_ActivityGroupLK Is Nothing OrElse m_ActivityGroup_ActivityGroupLK.ID <> ActivityGroup Then
                For Each lkviewModel As LKActivityGroupViewModel In ActivityGroupLK
                    If lkviewModel.ID = ActivityGroup Then
                        m_ActivityGroup_ActivityGroupLK = lkviewModel
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityGroup_ActivityGroupLK
        End Get
        Set(value As LKActivityGroupViewModel)
            ' Caches the chosen entry. When the entry is non-null and no group is set, or its ID
            ' differs from the current group, the ID is written to ActivityGroup and Modified is
            ' set. Assigning Nothing only clears the cache and leaves ActivityGroup unchanged.
            m_ActivityGroup_ActivityGroupLK = value
            If m_ActivityGroup_ActivityGroupLK IsNot Nothing AndAlso (ActivityGroup Is Nothing Or m_ActivityGroup_ActivityGroupLK.ID <> ActivityGroup) Then
                ActivityGroup = m_ActivityGroup_ActivityGroupLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityGroup_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Every group display field reads through ActivityGroup_ActivityGroupLK, so it yields
            ' Nothing when no group is set or the list is not loaded.
            Dim lkViewModel As LKActivityGroupViewModel = ActivityGroup_ActivityGroupLK
            If lkViewModel Is Nothing Then
                Return Nothing
            Else
                Return lkViewModel.DisplayName
            End If

        End Get
    End Property

    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityGroup_ActivityGroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivityGroupDsc Value)"
            End If

            Dim lkViewModel As LKActivityGroupViewModel = ActivityGroup_ActivityGroupLK
            If lkViewModel Is Nothing Then
                Return Nothing
            Else
                Return lkViewModel.ActivityGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_ActivityGroupDsc_Label As String
        Get

            Dim prompt As String = ""
            ' The user override is keyed on the qualified name, while the text fallback uses the
            ' plain "ActivityGroupDsc" key.
            If Not UserGetLabelDsc("ActivityGroup_ActivityGroupDsc", prompt) Then
                prompt = EnsembleViewModel.GetTextString("ActivityGroupDsc", "Activity Group")
            End If

            Return prompt
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroup_ActivityGroupDsc")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In view mode, the row is hidden when the resolved group description is
                        ' "".
                        Return If(ActivityGroup_ActivityGroupDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblActivityGroup", "Archive")>
    Public ReadOnly Property ActivityGroup_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Returns False when no group resolves; otherwise it returns the group's own Archive
            ' flag.
            Dim lkViewModel As LKActivityGroupViewModel = ActivityGroup_ActivityGroupLK
            If lkViewModel Is Nothing Then
                Return False
            Else
                Return lkViewModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_Archive_Label As String
        Get

            Dim prompt As String = ""
            If Not UserGetLabelDsc("ActivityGroup_Archive", prompt) Then
                prompt = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return prompt
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_Archive_Visible As Boolean
        Get
            ' Under UseDefault this row is shown in both view and edit mode.
            Select Case UserCodeCheckVisibility("ActivityGroup_Archive")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Caches the result of resolving DefaultSubject against SubjectLK.
    ''' </summary>
    Private m_DefaultSubject_SubjectLK As LKSubjectViewModel
    Public Property DefaultSubject_SubjectLK As LKSubjectViewModel
        Get
            If DefaultSubject Is Nothing Then
                Return Nothing
            End If
            If SubjectLK Is Nothing Then
                Return Nothing
            End If
            ' Same caching rule as the group: rescan only when the cache is empty or its ID
            ' differs from DefaultSubject.
            If m_DefaultSubject_SubjectLK Is Nothing OrElse m_DefaultSubject_SubjectLK.ID <> DefaultSubject Then
                For Each lkviewModel As LKSubjectViewModel In SubjectLK
                    If lkviewModel.ID = DefaultSubject Then
                        m_DefaultSubject_SubjectLK = lkviewModel
                        Exit For
                    End If
                Next
            End If
            Return m_DefaultSubject_SubjectLK
        End Get
        Set(value As LKSubjectViewModel)
            ' Writes the entry's ID to DefaultSubject and sets Modified only when it differs from
            ' the current subject or none is set. Assigning Nothing just clears the cache.
            m_DefaultSubject_SubjectLK = value
            If m_DefaultSubject_SubjectLK IsNot Nothing AndAlso (DefaultSubject Is Nothing Or m_DefaultSubject_SubjectLK.ID <> DefaultSubject) Then
                DefaultSubject = m_DefaultSubject_SubjectLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property DefaultSubject_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Reads through DefaultSubject_SubjectLK, so it yields Nothing when no subject is set
            ' or SubjectLK is not loaded.
            Dim lkViewModel As LKSubjectViewModel = DefaultSubject_SubjectLK
            If lkViewModel Is Nothing Then
                Return Nothing
            Else
                Return lkViewModel.DisplayName
            End If

        End Get
    End Property

    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property DefaultSubject_SubjectDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubjectDsc Value)"
            End If

            Dim lkViewModel As LKSubjectViewModel = DefaultSubject_SubjectLK
            If lkViewModel Is Nothing Then
                Return Nothing
            Else
                Return lkViewModel.SubjectDsc
            End If
        End Get
    End Property

    Public ReadOnly Property DefaultSubject_SubjectDsc_Label As String
        Get

            Dim prompt As String = ""
            If Not UserGetLabelDsc("DefaultSubject_SubjectDsc", prompt) Then
                prompt = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
            End If

            Return prompt
        End Get
    End Property

    Public ReadOnly Property DefaultSubject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSubject_SubjectDsc")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In view mode, the row is hidden when the resolved subject description is
                        ' "".
                        Return If(DefaultSubject_SubjectDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblSubject", "SubjectImage")>
    Public ReadOnly Property DefaultSubject_SubjectImage As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' SubjectImage is an optional Guid passed on from the resolved LKSubjectViewModel.
                ' It is Nothing when no subject resolves.
                Dim lkViewModel As LKSubjectViewModel = DefaultSubject_SubjectLK
                If lkViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return lkViewModel.SubjectImage
                End If
            End If
        End Get

    End Property

    Public ReadOnly Property DefaultSubject_SubjectImage_Label As String
        Get

            Dim prompt As String = ""
            If Not UserGetLabelDsc("DefaultSubject_SubjectImage", prompt) Then
                prompt = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
            End If

            Return prompt
        End Get
    End Property

    Public ReadOnly Property DefaultSubject_SubjectImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSubject_SubjectImage")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In view mode, the image row is hidden when the subject has no image
                        ' Guid.
                        Return If(Not DefaultSubject_SubjectImage.HasValue, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property DefaultSubject_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Returns False when no subject resolves; otherwise it returns the subject's own
            ' Archive flag.
            Dim lkViewModel As LKSubjectViewModel = DefaultSubject_SubjectLK
            If lkViewModel Is Nothing Then
                Return False
            Else
                Return lkViewModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property DefaultSubject_Archive_Label As String
        Get

            Dim prompt As String = ""
            If Not UserGetLabelDsc("DefaultSubject_Archive", prompt) Then
                prompt = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return prompt
        End Get
    End Property

    Public ReadOnly Property DefaultSubject_Archive_Visible As Boolean
        Get
            ' Under UseDefault this row is shown in both view and edit mode.
            Select Case UserCodeCheckVisibility("DefaultSubject_Archive")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
