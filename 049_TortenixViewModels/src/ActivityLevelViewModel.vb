' View model for one activity-level record card. It exposes the record's key and description to
' the screen, each with label, visibility and tooltip companions, and it loads, saves and syncs
' the record through ActivityLevelProxy. Getters read from ItemModel when a full record is loaded,
' and otherwise fall back to the lookup row held in LKViewModel. GetItem stores the fetched model.
' Save runs OKToSave and the before-update user code, sends the model, runs the after-update code,
' and then calls UpdateLKData to push the change to the sync store and keep the console's lookup
' list in step. Modified is cleared after a successful load or save.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Models
''' <summary>
''' Specialises the record-card base for ActivityLevelModel. ItemModel, LKViewModel, ViewMode,
''' Modified and the user-code hooks are used here but are not declared in this class.
''' </summary>
Public Class ActivityLevelViewModel
    Inherits RecordCardBaseViewModel(Of ActivityLevelModel)


#Region "Field Properties"
#Region "Properties"
    <VSEditor("tblActivityLevel", "ActivityLevel")>
    Public Property ActivityLevel As Guid
        Get
            ' Resolution order is a fixed design-time value, then the loaded ItemModel, then the
            ' "ID" field of the lookup row. If neither model is present, Nothing is returned.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityLevel
                Else
                    If LKActivityLevelViewModel IsNot Nothing Then
                        Return LKActivityLevelViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue writes the new one, so
            ' PropertyModified can be given it. PropertyModified is called whether or not the
            ' value actually changed.
            Dim oldValue As Guid = ItemModel.ActivityLevel
            ' Change notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                RaisePropertyChanged("ActivityLevel")
            End If
            PropertyModified("ActivityLevel", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim val As String = ""
            ' A user-defined label takes priority. When UserGetLabelDsc returns False, the text
            ' comes from EnsembleViewModel.GetTextString, with "Activity Level" as the fallback.
            If Not UserGetLabelDsc("ActivityLevel", val) Then
                val = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            ' User code decides first. Under DefaultVisibility both view-mode branches return
            ' True, so the key is shown unless user code hides it or returns a value outside the
            ' three handled cases.
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            ' An empty user tooltip falls back to a fixed prompt.
            Dim val As String = UserDefinedToolTip("ActivityLevel")
            If val = "" Then
                val = "Enter ActivityLevel"
            End If
            Return val
        End Get
    End Property


    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public Property ActivityLevelDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivityLevelDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityLevelDsc
                Else
                    If LKActivityLevelViewModel IsNot Nothing Then
                        Return LKActivityLevelViewModel.GetValue(Of String)("ActivityLevelDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the description is left unchanged and no
            ' modification is recorded.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityLevelDsc
                If ChangePropertyValue(ItemModel.ActivityLevelDsc, value, "ActivityLevelDsc") Then
                    RaisePropertyChanged("ActivityLevelDsc")
                End If
                PropertyModified("ActivityLevelDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevelDsc_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ActivityLevelDsc", val) Then
                val = EnsembleViewModel.GetTextString("ActivityLevelDsc", "Activity Level")
            End If
            Return val
        End Get
    End Property
    Public ReadOnly Property ActivityLevelDsc_Visible As Boolean
        Get
            ' Same rules as ActivityLevel_Visible, except for one case in Edit mode under default
            ' visibility.
            Select Case UserCodeCheckVisibility("ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode the description is hidden when it is empty. Because
                            ' Nothing compares equal to "" in Visual Basic, it is also hidden when
                            ' Nothing. In any other mode it is shown. For example, a description
                            ' of "" gives False in Edit mode and True otherwise.
                            If ActivityLevelDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityLevelDsc_ToolTip As String
        Get
            Dim val As String = UserDefinedToolTip("ActivityLevelDsc")
            If val = "" Then
                val = "Enter ActivityLevelDsc"
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Returns a fixed sample in design mode.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                ' Abbreviation order is GetAbbrv's result if it is not empty, then the lookup
                ' row's AbbrvDsc when a lookup is attached, and otherwise an abbreviation built
                ' from DisplayName.
                Dim val As String = GetAbbrv()
                If val = "" Then
                    If LKViewModel Is Nothing Then
                        val = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        val = LKViewModel.AbbrvDsc
                    End If
                End If
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' A custom name from GetDisplayName wins. Without a lookup row, the name is the
            ' description, with Nothing turned into "". A newly added record with no description
            ' yet shows "Adding New Record". With a lookup row attached, the lookup's DisplayName
            ' is used instead.
            Dim val As String = GetDisplayName()
            If val = "" Then
                If LKViewModel Is Nothing Then
                    val = CoreFunctions.IIf(Of String)(ActivityLevelDsc Is Nothing, "", ActivityLevelDsc)
                    If val = "" AndAlso ItemModel IsNot Nothing Then
                        If ItemModel.IsAdded Then val = "Adding New Record"
                    End If
                Else
                    val = LKViewModel.DisplayName
                End If
            End If
            Return val
        End Get
    End Property
#Region "Virtual Screen Control - FormWidth and FormHeight"
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width overrides the default of 800, while zero or a negative value
            ' falls back to it. For example, a user width of 0 gives 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for height, with a default of 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

#End Region

#End Region 'Properties


#End Region 'FieldProperties


#Region "Fields"
    Private Property vmLK As ObservableCollection(Of ILKActivityLevelViewModel)
#End Region 'Fields

#Region "Properties"
    ''' <summary>
    ''' Typed view of the base LKViewModel. DirectCast yields Nothing when LKViewModel is Nothing,
    ''' and requires an LKActivityLevelViewModel otherwise.
    ''' </summary>
    Public ReadOnly Property LKActivityLevelViewModel As LKActivityLevelViewModel
        Get
            Return DirectCast(LKViewModel, LKActivityLevelViewModel)
        End Get
    End Property
#End Region 'Properties

#Region "Methods"
    ''' <summary>
    ''' Leaves the parent links unset. The design-mode sample below builds its instance this way.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' When no separate ViewModel is passed, the parent record card also serves as ParentViewModel.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    ''' <summary>
    ''' This record has no lookup values to set, so it always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim Success As Boolean = True
        Return Success
    End Function

    Protected Overrides Sub ClearDependencyLists()
        ''*** Dependancies

    End Sub


    Protected Overrides Sub LoadLinkedTables()
        ' Code to execute after the record is read into the model
    End Sub


    ''' <summary>
    ''' Goes through the ActivityLevel setter, so ItemModel must already be set. The key is then
    ''' recorded through PropertyModified like any user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ActivityLevel = ID
    End Sub


    ''' <summary>
    ''' Each access builds a fresh instance with empty models, giving designers a record and lookup
    ''' row to bind against.
    ''' </summary>
    Public Shared ReadOnly Property ActivityLevelViewModel_DesignMode As ActivityLevelViewModel
        Get
            Dim vm As New ActivityLevelViewModel
            vm.ItemModel = New ActivityLevelModel
            Dim lkModel As New LKActivityLevelModel
            vm.LKViewModel = New LKActivityLevelViewModel With {.LKActivityLevelModel = lkModel}
            Return vm
        End Get
    End Property
#End Region 'Methods

#Region "Proxy Methods"
#Region "Methods"
    ''' <summary>
    ''' Call into the proxy to load this record
    ''' </summary>
    ''' <param name="ID">key of this model to pass to the Proxy</param>
    ''' <param name="IncludeDependantsMask">mask to determine whether dependant collections are to be loaded</param>
    ''' <returns></returns>
    Public Overrides Async Function GetItem(ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The key is stored on Me.ID first, because the parameterless overload reads Me.ID for the
        ' proxy call.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Call into the proxy to load this record
    ''' </summary>
    ''' <param name="IncludeDependantsMask">mask to determine whether dependant collections are to be loaded</param>
    ''' <returns></returns>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired returns False, a new empty reply is returned without contacting the
        ' proxy.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        'Call the LoadLookups at the item level to setup dependencies with other Lookups
        LookupsLoaded = Await LoadLookups()
        ' User hooks run around the fetch: BeforeGetItem before the proxy call, and AfterGetItem
        ' after the model and linked tables are in place.
        Call BeforeGetItem()  'Executes any User Code
        Dim dp As New ActivityLevelProxy
        Dim Reply As ServerModelReplyContext(Of ActivityLevelModel) =
            Await dp.GetActivityLevelAsync(Me.ID, False)
        If Reply.Success Then
            ' A successful reply with no model is turned into a failure carrying a not-found
            ' message. As a result, callers see success only when ItemModel has been replaced.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("ActivityLevel with ID {0} not found", Me.ID), "", "")
                Return Reply.ToServerReplyContext
            Else
                Me.ItemModel = Reply.Model
                Call LoadLinkedTables()
                Call AfterGetItem()
                ' An empty property name tells bindings that every property changed. Modified is
                ' then cleared because the freshly loaded record has no edits.
                RaisePropertyChanged("")
                Modified = False
            End If
        End If
        Return Reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Call into the proxy to load a LookupItem
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' If a lookup row is already attached, nothing is fetched. Otherwise the row for the
        ' current ID is fetched, wrapped in a new LKActivityLevelViewModel, and LoadLookups is
        ' run.
        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Using dp As New ActivityLevelProxy
            Dim Reply As ServerLKModelReplyContext(Of LKActivityLevelModel) =
                Await dp.ActivityLevelLookupItemAsync(ID, False)
            If Reply.Success Then
                LKViewModel = New LKActivityLevelViewModel With {.LKActivityLevelModel = Reply.Model}
                Await LoadLookups()
            End If
            Return Reply
        End Using
    End Function

    ''' <summary>
    ''' Call into the proxy to save an individual record
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous reply succeeded, and Reply always holds the result
        ' of the last step that ran.
        Dim Reply As ServerReplyContext = OKToSave()
        If Reply.Success Then
            Call StartScreenUpdate("Updating " & DisplayName, 0)
            Reply = Await BeforeUpdateUserCode()
            If Reply.Success Then
                Dim dp As New ActivityLevelProxy
                ' Only an added, modified or deleted model is sent to the proxy. Otherwise Save
                ' returns the reply from BeforeUpdateUserCode. UpdateStages and UpdateProgress
                ' each go up by one around the single proxy call.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    UpdateStages += 1
                    Reply = Await dp.UpdateActivityLevelAsync(ItemModel, False)
                    UpdateProgress += 1

                    If Reply.Success Then
                        Dim vmLK As LKActivityLevelViewModelCollection = Nothing
                        ' The console's current lookup collection is used only when it holds
                        ' activity levels. Otherwise vmLK stays Nothing and UpdateLKData skips all
                        ' list maintenance.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKActivityLevelViewModelCollection Then
                            vmLK = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKActivityLevelViewModelCollection)
                        End If
                        Reply = Await AfterUpdateUserCode()
                        If Reply.Success Then
                            ' UpdateLKData runs before AcceptAllChanges and chooses its branch
                            ' from the model's WasAddedOrModified, WasAdded and WasDeleted flags.
                            Modified = False
                            Await UpdateLKData(dp, vmLK)
                            If vmLK IsNot Nothing Then vmLK.RefreshLookupList() 'Lookup Refresh
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            ' EndScreenUpdate is reached whenever StartScreenUpdate was called, including when a
            ' later step reports failure.
            Call EndScreenUpdate()
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Call into the proxy to update the sync model
    ''' </summary>
    ''' <param name="ActivityLevelProxy"></param>
    Public Overloads Async Function UpdateLKData(ActivityLevelProxy As ActivityLevelProxy, LKActivityLevelViewModelCollection As LKActivityLevelViewModelCollection) As Task
        ' Added or modified records are first written to the sync store from the current property
        ' values. The matching lookup row is then fetched again: a new record appends a lookup
        ' view model to the collection, while an existing one has its row replaced in place,
        ' matched by ID.
        If ItemModel.WasAddedOrModified Then
            Dim syncMod As New syncActivityLevelModel
            syncMod.ActivityLevel = ActivityLevel
            syncMod.ActivityLevelDsc = ActivityLevelDsc
            syncMod.Archive = Archive
            Dim Reply = Await ActivityLevelProxy.UpdateActivityLevelToSyncAsync(True, syncMod, False)
            ' Without a lookup collection, only the sync write is done.
            If LKActivityLevelViewModelCollection Is Nothing Then Return
            Dim ReplyLK As Models.ServerLKModelReplyContext(Of LKActivityLevelModel) = Await ActivityLevelProxy.ActivityLevelLookupItemAsync(ActivityLevel, False)
            If ReplyLK.Success Then
                If ReplyLK.Model IsNot Nothing Then
                    Dim LK As Models.LKActivityLevelModel = ReplyLK.Model
                    If ItemModel.WasAdded Then
                        If LKActivityLevelViewModelCollection.vmLK IsNot Nothing Then LKActivityLevelViewModelCollection.vmLK.Add(New LKActivityLevelViewModel With {.LKActivityLevelModel = LK})
                    Else
                        Dim vmLK As LKActivityLevelViewModel = LKActivityLevelViewModelCollection.vmLK.Where(Function(item) item.ID = ActivityLevel).FirstOrDefault
                        If vmLK IsNot Nothing Then vmLK.LKActivityLevelModel = LK
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim vmLK As LKActivityLevelViewModel = Nothing
            Dim LK As LKActivityLevelModel = Nothing
            ' The lookup entry with this key is found and removed from the collection before the
            ' sync store is asked to delete the record.
            If LKActivityLevelViewModelCollection IsNot Nothing AndAlso LKActivityLevelViewModelCollection.vmLK IsNot Nothing Then
                vmLK = LKActivityLevelViewModelCollection.vmLK.Where(Function(item) item.ID = ActivityLevel).FirstOrDefault
                LK = vmLK?.LKActivityLevelModel
                LKActivityLevelViewModelCollection.vmLK.Remove(vmLK)
            End If

            Dim Reply = Await ActivityLevelProxy.DeleteActivityLevelToSyncAsync(True, ActivityLevel, False)
        End If
    End Function

    ''' <summary>
    ''' Call into the proxy to update the sync model
    ''' </summary>
    ''' <param name="ActivityLevelProxy"></param>
    Public Overloads Async Function UpdateLKData(ActivityLevelProxy As ActivityLevelProxy) As Task
        ' Same sync write and delete as the other overload, but without touching any lookup
        ' collection.
        If ItemModel.WasAddedOrModified Then
            Dim syncMod As New syncActivityLevelModel
            syncMod.ActivityLevel = ActivityLevel
            syncMod.ActivityLevelDsc = ActivityLevelDsc
            syncMod.Archive = Archive
            Dim Reply = Await ActivityLevelProxy.UpdateActivityLevelToSyncAsync(True, syncMod, False)
        ElseIf ItemModel.WasDeleted Then
            Dim Reply = Await ActivityLevelProxy.DeleteActivityLevelToSyncAsync(True, ActivityLevel, False)
        End If
    End Function

    ''' <summary>
    ''' Nothing is fetched here: the method just marks lookups as loaded and returns True. GetItem
    ''' stores the result in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        'Set LookupLoaded flag in the parent SetLookupValues Function
        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function
#End Region 'Methods
#End Region 'ProxyMethods


End Class 'ActivityLevelViewModel
