' Presents a single school type record for editing: its Guid key and description, each with label,
' visibility and tooltip companions, plus display name, abbreviation and form size for the hosting
' card. Field getters read from the loaded itemModel when one exists and otherwise from the
' attached LKSchoolTypeViewModel, so one instance can serve a full record or only a lookup row.
' GetItem fetches the record through SchoolTypeProxy and GetLookupItem fetches only the lookup
' row. Save sends changes to the server, runs the user-code hooks around that call, then mirrors
' the result into sync storage and any open school type lookup collection. Setters write straight
' into itemModel, so a model must be loaded first.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class SchoolTypeViewModel
    Inherits RecordCardBaseViewModel(Of SchoolTypeModel)

    <VSEditor("tblSchoolType", "SchoolType")>
    Public Overloads Property SchoolType As Guid
        Get
            ' In the designer no model exists, so a fixed placeholder value is returned instead.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Prefers the loaded record. With only a lookup row attached, the key comes from its
            ' "ID" column. With neither, Nothing yields the default Guid.
            If itemModel Is Nothing = False Then
                Return itemModel.SchoolType
            ElseIf LKSchoolTypeViewModel Is Nothing = False Then
                Return LKSchoolTypeViewModel.getvalue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' The prior value is captured before ChangePropertyValue overwrites the field so
            ' PropertyModified can receive it. PropertyModified runs even when no change is
            ' reported. With no itemModel loaded, this line throws NullReferenceException.
            Dim oldValue As Guid = itemModel.SchoolType
            If ChangePropertyValue(itemModel.SchoolType, value, NameOf(SchoolType)) Then
                RaisePropertyChanged(NameOf(SchoolType))
            End If
            PropertyModified(NameOf(SchoolType), oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim result As String = ""
            ' A user-code label wins when UserGetLabelDsc returns True and fills result. Otherwise
            ' the localized text keyed by the property name is used, with "School Type" as its
            ' default.
            If UserGetLabelDsc(NameOf(SchoolType), result) = False Then
                result = EnsembleViewModel.GetTextString(NameOf(SchoolType), "School Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            ' An explicit user-code override decides visibility. Without one, the key field is
            ' shown in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(SchoolType))
                Case TortenixCoreEnums.CheckVisibilityEnum.OverrideDisableVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OverrideEnableVisible
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip(NameOf(SchoolType))
            ' Falls back to "Enter SchoolType" when no user tooltip is defined. VB's = also treats
            ' a Nothing result as equal to "".
            If result = "" Then result = "Enter " & NameOf(SchoolType)
            Return result
        End Get
    End Property

    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public Overloads Property SchoolTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SchoolTypeDsc Value)"
            If itemModel Is Nothing = False Then
                Return itemModel.SchoolTypeDsc
            ElseIf LKSchoolTypeViewModel Is Nothing = False Then
                Return lkSchoolTypeViewModel.getvalue(Of String)(NameOf(SchoolTypeDsc))
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so no modification is recorded for it. The
            ' description can be emptied only with "".
            If Value Is Nothing Then Exit Property
            Dim oldValue As String = itemModel.SchoolTypeDsc
            If ChangePropertyValue(itemModel.SchoolTypeDsc, value, NameOf(SchoolTypeDsc)) Then
                RaisePropertyChanged(NameOf(SchoolTypeDsc))
            End If
            PropertyModified(NameOf(SchoolTypeDsc), oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolTypeDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(SchoolTypeDsc), result) = False Then
                result = EnsembleViewModel.GetTextString(NameOf(SchoolTypeDsc), "School Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.OverrideDisableVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OverrideEnableVisible
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty or Nothing description hides the field, since VB
                        ' compares Nothing equal to "". Other modes show it unless user code
                        ' overrides.
                        If SchoolTypeDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolTypeDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip(NameOf(SchoolTypeDsc))
            If result = "" Then result = "Enter " & NameOf(SchoolTypeDsc)
            Return result
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            ' Precedence is the user abbreviation first, then the LKViewModel's own AbbrvDsc, then
            ' an abbreviation built from DisplayName.
            Dim result As String = GetAbbrv()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    ' Abbreviate Display Name
                    result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    result = LKViewModel.AbbrvDsc
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            Dim result As String = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    ' Without a lookup, the description is the title. If that is empty and
                    ' itemModel is a newly added record, "Adding New Record" is returned so a new
                    ' card still has a title.
                    result = CoreFunctions.IIf(SchoolTypeDsc Is Nothing, "", SchoolTypeDsc)
                    If result = "" AndAlso itemModel Is Nothing = False Then If itemModel.isAdded Then Return "Adding New Record"
                Else
                    result = LKViewModel.DisplayName
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-code width overrides; zero or negative falls back to 800.
            ' UserGetFormWidth is called twice, so it must return the same value both times.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            ' Limit on the Minimum Width
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth: a positive user-code height wins, otherwise 300.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            ' Limit on the Minimum Height
            Return 300
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKSchoolTypeViewModel)

    Public ReadOnly Property LKSchoolTypeViewModel As LKSchoolTypeViewModel
        Get
            ' Casts the base LKViewModel. Nothing stays Nothing, and a lookup of any other type
            ' makes CType throw InvalidCastException.
            Return CType(LKViewModel, LKSchoolTypeViewModel)
        End Get
    End Property

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' When no explicit view model is passed, the parent record card doubles as
        ' ParentViewModel.
        If ViewModel Is Nothing Then
            ParentViewModel = ParentRecordCardViewModel
        Else
            ParentViewModel = ViewModel
        End If

    End Sub

#End Region

    ' Should be renamed to VMLookupExists, hmm, this is confusing because it only check the viewmodel (prob right, but...)
    Protected Overrides Function SetLookupValues() As Boolean
        ' School types have no lookup lists to check, so this reports success every time.
        Dim success As Boolean = True
        Return success
    End Function

    ''' <summary>
    ''' Nothing to clear: school types keep no dependency lists.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Left empty because there are no linked tables. GetItem still calls this after each
    ''' successful fetch.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the SchoolType setter, so itemModel must already exist. The key change is
        ' recorded through PropertyModified just like a user edit.
        Me.SchoolType = ID
    End Sub

    Public Shared ReadOnly Property SchoolTypeViewModel_DesignMode() As SchoolTypeViewModel
        Get
            ' Builds a design-time instance with empty item and lookup models so bindings resolve
            ' without a server. The getters also short-circuit on Bootstrapper.isDesignMode.
            Dim _newvmFG As New SchoolTypeViewModel() With {
                                .itemModel = New SchoolTypeModel(),
                                .LKViewModel = New LKSchoolTypeViewModel() With {
                                    .LKSchoolTypeModel = New LKSchoolTypeModel()}
                            }
            Return _newvmFG
        End Get
    End Property

#Region " ORM Database interfacing routines "

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' Fetches only when UpdateRequired says so. Otherwise a new ServerReplyContext is returned
        ' and the current data is kept.
        If UpdateRequired() Then
            LookupsLoaded = Await LoadLookups()

            BeforeGetItem()

            ' using client side proxy
            Dim _proxy As SchoolTypeProxy = New SchoolTypeProxy()

            Dim _serverReply As ServerModelReplyContext(Of SchoolTypeModel) =
                Await _proxy.GetSchoolTypeAsync(ID, False)

            If _serverReply.Success Then
                ' A successful reply with no model means the ID does not exist. It is turned into
                ' a failure with a not-found error, so callers need check only Success.
                If _serverReply.Model Is Nothing Then
                    _serverReply.ResultInformation = ""
                    _serverReply.Success = False
                    _serverReply.ErrorContext = New ErrorContext($"SchoolType with ID {Me.ID} not found", "", "")
                    Return _serverReply.ToServerReplyContext
                End If

                ' assign new model
                Me.ItemModel = _serverReply.Model
                ' load data from linked tables
                Me.LoadLinkedTables()

                AfterGetItem()

                ' An empty property name refreshes every binding at once. Modified is cleared
                ' afterwards so loading the record does not leave it flagged as edited.
                RaisePropertyChanged("")
                Modified = False

            End If

            Return _serverReply.ToServerReplyContext
        End If
        Return New ServerReplyContext
    End Function
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Returns at once when a lookup model is already attached; otherwise the returned school
        ' type lookup row is used.
        If LKViewModel Is Nothing = False Then Return New ServerReplyContext

        ' using client side proxy
        Using _proxy As SchoolTypeProxy = New SchoolTypeProxy()

            Dim _serverReply As ServerLKModelReplyContext(Of LKSchoolTypeModel) =
                Await _proxy.SchoolTypeLookupItemAsync(Me.ID, False)

            ' On success the lookup row becomes LKViewModel. The field getters can then serve
            ' values without a full item model.
            If _serverReply.Success Then
                ' assign new model
                Me.LKViewModel = New LKSchoolTypeViewModel With {.LKSchoolTypeModel = _serverReply.Model}
                ' load all items (LookupsLoaded = True)
                Await LoadLookups()

            End If

            Return _serverReply
        End Using
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave fails fast, before any screen update starts. From here on, EndScreenUpdate runs
        ' on every path, and okSave holds the reply of the last stage reached.
        Dim okSave As ServerReplyContext = OKToSave()
        If okSave.Success = False Then Return okSave

        StartScreenUpdate("Updating " & DisplayName, 0)
        okSave = Await BeforeUpdateUserCode()
        If okSave.Success Then
            Dim _proxy As New SchoolTypeProxy

            ' Unchanged records skip the server call, and the BeforeUpdateUserCode reply is
            ' returned.
            If itemModel.IsAddedOrModifiedOrDeleted Then
                UpdateStages += 1

                okSave = Await _proxy.UpdateSchoolTypeAsync(itemModel, False)

                UpdateProgress += 1
                If okSave.Success Then              ' If didn't succeed, skip
                                                    ' Refresh all items in object collection Data

                    Dim lkVMCol As LKSchoolTypeViewModelCollection = Nothing
                    ' The open collection display is used only when it holds school type lookups.
                    ' Otherwise lkVMCol stays Nothing and only sync storage is updated.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKSchoolTypeViewModelCollection Then
                        lkVMCol = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKSchoolTypeViewModelCollection)
                    End If

                    ' Post processing on save (Issue Server Request to Update other data if necessary)
                    okSave = Await AfterUpdateUserCode()

                    If okSave.Success Then
                        ' UpdateLKData reads itemModel's WasAddedOrModified and WasDeleted state,
                        ' and AcceptAllChanges runs only after it. Keep this order when inserting
                        ' steps.
                        Modified = False

                        ' Update data to offline linked technology
                        Await UpdateLKData(_proxy, lkVMCol)
                        If lkVMCol Is Nothing = False Then lkVMCol.RefreshLookupList()

                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' preserve original data and accept changes
                        itemModel.AcceptAllChanges()

                    End If
                End If
            End If
        End If

        EndScreenUpdate()

        Return okSave
    End Function
    Public Async Function UpdateLKData(SchoolTypeProxy As SchoolTypeProxy, LKSchoolTypeViewModelCollection As LKSchoolTypeViewModelCollection) As Task
        'Update LocalStorage
        If itemModel.WasAddedOrModified Then
            ' The sync copy carries only the key, the description and Archive.
            Await SchoolTypeProxy.UpdateSchoolTypeToSyncAsync(True, New syncSchoolTypeModel With {
                                                 .SchoolType = Me.SchoolType,
                                                 .SchoolTypeDsc = Me.SchoolTypeDsc,
                                                 .Archive = Me.Archive},
                                                 False)

            If LKSchoolTypeViewModelCollection Is Nothing = False Then
                ' note that we're looking this up twice
                Dim XX As ServerLKModelReplyContext(Of LKSchoolTypeModel) = Await SchoolTypeProxy.SchoolTypeLookupItemAsync(Me.SchoolType, False)
                If XX.Success AndAlso XX.Model Is Nothing = False Then
                    Dim mvm As LKSchoolTypeModel = XX.Model
                    ' A new record appends a fresh lookup view model. An edited one swaps the
                    ' model inside the existing entry with the same ID, so that entry keeps its
                    ' place in the list. If no entry matches, nothing changes.
                    If itemModel.WasAdded Then
                        If LKSchoolTypeViewModelCollection.vmLK Is Nothing = False Then
                            LKSchoolTypeViewModelCollection.vmLK.Add(New LKSchoolTypeViewModel With {.LKSchoolTypeModel = mvm})
                        End If
                    Else
                        Dim vm As LKSchoolTypeViewModel = LKSchoolTypeViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.SchoolType).FirstOrDefault
                        If vm Is Nothing = False Then vm.LKSchoolTypeModel = mvm
                    End If
                End If
            End If
        ElseIf itemModel.WasDeleted Then
            ' Grab LK
            Dim lk As LKSchoolTypeViewModel = Nothing
            Dim mvm As LKSchoolTypeModel
            ' The lookup entry is removed from the collection before the sync-storage delete is
            ' issued.
            If LKSchoolTypeViewModelCollection Is Nothing = False Then
                lk = LKSchoolTypeViewModelCollection.vmLK.Where(Function(l) l.ID = Me.SchoolType).FirstOrDefault
                mvm = lk.LKSchoolTypeModel
                LKSchoolTypeViewModelCollection.vmLK.Remove(lk)
            End If

            Await SchoolTypeProxy.DeleteSchoolTypeToSyncAsync(True, Me.SchoolType, False)
        End If

    End Function

    ''' <summary>
    ''' Performs the same sync-storage update as the overload above but touches no lookup
    ''' collection, for callers that have none.
    ''' </summary>
    Public Async Function UpdateLKData(SchoolTypeProxy As SchoolTypeProxy) As Task
        ' Non Lookup version of updating the offline storage
        ' Update LocalStorage
        If itemModel.WasAddedOrModified Then
            Await SchoolTypeProxy.UpdateSchoolTypeToSyncAsync(True, New syncSchoolTypeModel With {
                                                 .SchoolType = Me.SchoolType,
                                                 .SchoolTypeDsc = Me.SchoolTypeDsc,
                                                 .Archive = Me.Archive},
                                                 False)
        ElseIf itemModel.WasDeleted Then
            Await SchoolTypeProxy.DeleteSchoolTypeToSyncAsync(True, Me.SchoolType, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups exist to load, so this sets the flag and completes synchronously with True.
        ' GetItem also assigns the returned value to LookupsLoaded.
        lookupsloaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
