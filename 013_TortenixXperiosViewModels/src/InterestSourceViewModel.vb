' Backs a record card for a single interest-source record. It exposes the record's ID and
' description as bindable properties, each with label, visibility and tooltip companions. Getters
' read from ItemModel when a full record is loaded, fall back to the lookup view model when only
' lookup data exists, and return placeholders in design mode. GetItemAsync fills ItemModel through
' InterestSourceProxy. SaveDataAsync wraps the proxy update in before/after user-code hooks, then
' UpdateLKDataAsync pushes the change to the sync store and mirrors it into the console's lookup
' list when that list holds interest sources.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Record card view model whose ItemModel is an InterestSourceModel; most members cast ItemModel to
''' that type before touching its fields.
''' </summary>
Public Class InterestSourceViewModel
    Inherits RecordCardBaseViewModel(Of InterestSourceModel)

#Region "Properties"
    '''<summary>
    ''' Used to access the ID of the current recod card in a strongly typed way 
    '''</summary>
    <VSEditor("tblInterestSource", "InterestSource")>
    Public Property InterestSource As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' ItemModel takes priority, so once a full record is loaded the lookup view model's ID
            ' is never consulted.
            If ItemModel IsNot Nothing Then Return CType(Me.ItemModel, InterestSourceModel).InterestSource

            ' The lookup fallback reads the "ID" column; UpdateLKDataAsync matches lookup entries
            ' on the same key.
            If Not Me.LKInterestSourceViewModel Is Nothing Then Return Me.LKInterestSourceViewModel.GetValue(Of Guid)("ID")

            ' With neither source present, Nothing converts to the default value of the Guid
            ' structure.
            Return Nothing

        End Get
        Set(value As Guid)

            ' Without a loaded ItemModel the assignment is dropped silently, which also makes
            ' SetRecordID do nothing before a record exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = CType(Me.ItemModel, InterestSourceModel).InterestSource
                ' The change notification is raised only when ChangePropertyValue reports that the
                ' value actually changed.
                If ChangePropertyValue(CType(Me.ItemModel, InterestSourceModel).InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                End If

                ' PropertyModified runs with the previous value even when ChangePropertyValue
                ' reported no change.
                PropertyModified("InterestSource", oldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim l As String = ""
            ' A False result means no user-defined label was supplied, so the localized string
            ' keyed by the property name is used, with "Interest Source" as its default text.
            If Not UserGetLabelDsc("InterestSource", l) Then
                Return XperiosLanguage.GetLanguageString(NameOf(InterestSource), "Interest Source")
            Else
                Return l
            End If
        End Get
    End Property

    '''<summary>
    ''' Used to control if the InterestSource field is visible
    '''</summary>
    Public ReadOnly Property InterestSource_Visible As Boolean
        Get

            ' A user-code Hide or Show wins outright. Notspecified falls through to the view-mode
            ' check, which shows this field in every mode. Any other enum value reaches the final
            ' Return False.
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("InterestSource")
            ' An empty result means there is no user override; the VB = operator also treats a
            ' Nothing string as equal to "".
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(InterestSource_ToolTip), "Enter Interest Source")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    '''<summary>
    ''' Used to access the InterestSourceDsc of the current recod card in a strongly typed way 
    '''</summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public Property InterestSourceDsc As String
        Get
            ' Design-time placeholder text, so the designer shows something in the field.
            If IsDesignMode Then Return "(InterestSourceDsc Value)"

            If ItemModel IsNot Nothing Then Return CType(Me.ItemModel, InterestSourceModel).InterestSourceDsc

            If Not Me.LKInterestSourceViewModel Is Nothing Then Return Me.LKInterestSourceViewModel.GetValue(Of String)("InterestSourceDsc")

            Return Nothing

        End Get
        Set(value As String)

            ' Assigning Nothing is ignored, so binding cannot null the description, while an empty
            ' string is still stored.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = CType(Me.ItemModel, InterestSourceModel).InterestSourceDsc
                If ChangePropertyValue(CType(Me.ItemModel, InterestSourceModel).InterestSourceDsc, value, "InterestSourceDsc") Then
                    RaisePropertyChanged("InterestSourceDsc")
                End If

                PropertyModified("InterestSourceDsc", oldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property InterestSourceDsc_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("InterestSourceDsc", l) Then
                Return XperiosLanguage.GetLanguageString(NameOf(InterestSourceDsc), "Interest Source")
            Else
                Return l
            End If
        End Get
    End Property

    '''<summary>
    ''' Used to control if the InterestSourceDsc field is visible
    '''</summary>
    Public ReadOnly Property InterestSourceDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In AllData mode an empty or Nothing description hides the field; every
                        ' other mode shows it.
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.RecordCardView.AllData
                            If InterestSourceDsc = "" Then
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

    Public ReadOnly Property InterestSourceDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("InterestSourceDsc")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(InterestSourceDsc_ToolTip), "Enter Interest Source")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc() As String
        Get
            If IsDesignMode Then Return "AB"
            ' User code gets the first chance to supply the abbreviation; an empty result triggers
            ' the fallbacks below.
            Dim _Abbrv = GetAbbrv() ' This is a virtual property defined as 'optional' - PROG to try to define it idealy
            If _Abbrv = "" Then ' The property was not handled by programming the get the abbreviation of the display name from this viewmodel
                If Me.LKViewModel Is Nothing Then
                    ' With no lookup data the abbreviation is derived from DisplayName, so it
                    ' follows the description or the "Adding New Record" text.
                    _Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    ' With lookup data the lookup's own abbreviation is reused instead.
                    _Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return _Abbrv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _displayname = GetDisplayName() ' This is a virtual property defined as 'optional' - PROG to try to define it idealy
            If _displayname = "" Then ' The property was not handled by programming so get the display name from this viewmodel
                If Me.LKViewModel Is Nothing Then
                    ' Example: a newly added record whose description is still empty resolves to
                    ' "" here and then to "Adding New Record" below.
                    _displayname = If(Me.InterestSourceDsc Is Nothing, "", Me.InterestSourceDsc)
                    If _displayname = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        _displayname = "Adding New Record"
                    End If
                Else
                    ' Once LKViewModel is set, its display name is used and the description in
                    ' ItemModel is ignored.
                    _displayname = Me.LKViewModel.DisplayName
                End If
            End If
            Return _displayname
        End Get
    End Property
    Public ReadOnly Property LKInterestSourceViewModel As LKInterestSourceViewModel
        Get
            ' Returns Nothing when no lookup view model is set; the cast throws if LKViewModel
            ' holds a different type.
            Return CType(Me.LKViewModel, LKInterestSourceViewModel)
        End Get
    End Property
#End Region

#Region "CRUD functions"
    Private Property ParentExtractViewModel As InterestSourceViewModel
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Stores the parent cast to this concrete type; passing a different view model type throws
        ' at the cast.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, InterestSourceViewModel)
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routed through the InterestSource setter, so it only affects an already loaded
        ' ItemModel.
        InterestSource = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID must be stored first, because the overload below fetches using Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned and nothing is loaded or reset.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded before the BeforeGetItem hook and the fetch, so the hook can rely on
        ' them.
        Me.LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()

        Dim Reply As ServerModelReplyContext(Of InterestSourceModel) = Await New InterestSourceProxy(UseMaster, False).GetInterestSourceModelAsync(Me.ID)
        If Reply.Success Then
            ' The server can succeed yet return no record; that case is turned into a failure with
            ' a "not found" message, and ItemModel keeps its previous value.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("InterestSource with ID {0} not found", Me.ID), "", "")
                Return Reply.ToServerReplyContext()
            End If

            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared last, after linked tables and the after-hook have run, so the
            ' freshly loaded card starts clean.
            Modified = False
        End If

        Return Reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup record is fetched only once; if LKViewModel already exists an empty reply is
        ' returned without a server call.
        If LKViewModel Is Nothing Then
            Using Proxy As New InterestSourceProxy(UseMaster, False)
                Dim Reply As ServerLKModelReplyContext(Of LKInterestSourceModel) = Await Proxy.InterestSourceLookupItemAsync(Me.ID)
                If Reply.Success Then
                    LKViewModel = New LKInterestSourceViewModel With {.LKInterestSourceModel = Reply.Model}
                    Await LoadLookupsAsync()
                End If
                ' The reply is returned whether or not it succeeded; on failure LKViewModel stays
                ' Nothing.
                Return Reply
            End Using
        End If

        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no linked tables for this record, so an already completed empty reply is
        ' returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Process-level user code runs first; if it fails, nothing is sent to the server and its
        ' result is returned.
        Dim Result As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If Result.Success Then
            Dim Proxy As New InterestSourceProxy(UseMaster, False)

            ' Without a pending add, modify or delete, the proxy update is skipped and control
            ' goes straight to the after-process hook.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                Result = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is bumped before the server call and UpdateProgress after it, so
                ' progress lags stages while the call is in flight.
                UpdateStages += 1
                Result = Await Proxy.UpdateInterestSourceModelAsync(ItemModel)
                UpdateProgress += 1

                If Result.Success Then
                    Result = Await AfterUpdateUserCodeAsync()
                    If Result.Success Then
                        Modified = False

                        Dim LKCollection As LKInterestSourceViewModelCollection = Nothing
                        ' The lookup list is mirrored only when the console's current collection
                        ' holds interest sources; otherwise LKCollection stays Nothing and
                        ' UpdateLKDataAsync only syncs.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKInterestSourceViewModelCollection Then
                            LKCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKInterestSourceViewModelCollection)
                        End If

                        Await UpdateLKDataAsync(Proxy, LKCollection)
                        If LKCollection IsNot Nothing Then LKCollection.RefreshLookupList()

                        RaisePropertyChanged("LKViewModel")
                        ' Runs after UpdateLKDataAsync, which inspects the WasAdded, WasModified
                        ' and WasDeleted state to decide what to sync.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            ' The after-process hook runs when there was nothing to save or when the whole update
            ' chain succeeded.
            If Result.Success Then
                Result = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Syncs the saved change and keeps the given lookup collection in step: added records are
    ''' appended and selected, modified records are refreshed in place, and deleted records are
    ''' removed.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(InterestSourceProxy As InterestSourceProxy, LKInterestSourceViewModelCollection As LKInterestSourceViewModelCollection) As Task
        If ItemModel.WasAddedOrModified() Then
            ' The sync copy carries only the ID, description and Archive flag.
            Dim SyncModel As New InterestSourceModel With {.InterestSource = Me.InterestSource, .InterestSourceDsc = Me.InterestSourceDsc, .Archive = Me.Archive}
            Await InterestSourceProxy.UpdateInterestSourceToSyncAsync(True, SyncModel)

            If LKInterestSourceViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again from the server, so the list shows the stored
                ' form of the record.
                Dim Reply As ServerLKModelReplyContext(Of LKInterestSourceModel) = Await InterestSourceProxy.InterestSourceLookupItemAsync(Me.InterestSource)
                If Reply.Success AndAlso Reply.Model IsNot Nothing Then
                    Dim LKModel As LKInterestSourceModel = Reply.Model
                    If ItemModel.WasAdded() Then
                        If LKInterestSourceViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewLKViewModel As New LKInterestSourceViewModel With {.LKInterestSourceModel = LKModel}
                            LKInterestSourceViewModelCollection.VMLK.Add(NewLKViewModel)
                            ' A new record becomes the current lookup entry, so the list selection
                            ' follows the card.
                            Await LKInterestSourceViewModelCollection.SetCurrentLKViewModelAsync(NewLKViewModel)
                        End If
                    Else
                        If LKInterestSourceViewModelCollection IsNot Nothing AndAlso LKInterestSourceViewModelCollection.VMLK IsNot Nothing Then
                            ' Entries are matched on the "ID" column; when no entry matches,
                            ' nothing in the list is updated.
                            Dim ExistingLKViewModel As LKInterestSourceViewModel = LKInterestSourceViewModelCollection.VMLK.Where(Function(lk) lk.GetValue(Of Guid)("ID") = Me.InterestSource).FirstOrDefault()
                            If ExistingLKViewModel IsNot Nothing Then
                                ExistingLKViewModel.LKInterestSourceModel = LKModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted() Then
            Dim DeletedLKViewModel As LKInterestSourceViewModel = Nothing
            If LKInterestSourceViewModelCollection IsNot Nothing Then
                DeletedLKViewModel = LKInterestSourceViewModelCollection.VMLK.Where(Function(lk) lk.GetValue(Of Guid)("ID") = Me.InterestSource).FirstOrDefault()
                LKInterestSourceViewModelCollection.VMLK.Remove(DeletedLKViewModel)
                ' After a removal, an empty filtered list clears the current entry; otherwise the
                ' selection is reset to index -1.
                If LKInterestSourceViewModelCollection.VMFilteredLK.Count() = 0 Then
                    Await LKInterestSourceViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKInterestSourceViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The sync deletion runs after the local list has been updated, and it runs even when
            ' no collection was given.
            Await InterestSourceProxy.DeleteInterestSourceToSyncAsync(True, Me.InterestSource)
        End If
    End Function

    ''' <summary>
    ''' Sync-only variant that leaves every lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(InterestSourceProxy As InterestSourceProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim SyncModel As New InterestSourceModel With {.InterestSource = Me.InterestSource, .InterestSourceDsc = Me.InterestSourceDsc, .Archive = Me.Archive}
            Await InterestSourceProxy.UpdateInterestSourceToSyncAsync(True, SyncModel)
        ElseIf ItemModel.WasDeleted() Then
            Await InterestSourceProxy.DeleteInterestSourceToSyncAsync(True, Me.InterestSource)
        End If
    End Function

#End Region

#Region "LookupPickerFunctions"
    ''' <summary>
    ''' Parameterless constructor that only runs base construction, leaving root and parent unset.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Root, parent and complexity are assigned before InitialiseViewModel, so initialisation can
    ''' see them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel
    End Sub

    ''' <summary>
    ''' No lookup values need setting for this record, so it always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' No dependency lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' There are no lookups to fetch, so this only marks them loaded; GetItemAsync stores the True
    ''' result in LookupsLoaded again.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region


End Class
