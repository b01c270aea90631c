' Serves as the record-card view model for one Persona row: it exposes the key and two
' descriptions for binding, each with label, visibility and tooltip companions that consult
' user-code hooks in the base class first. Values come from ItemModel when one is loaded,
' otherwise from the lookup view model (LKViewModel), and fixed sample values are used in design
' mode. GetItem loads the full model through PersonaProxy, and the long description is fetched
' lazily the first time it is read. Save runs OKToSave and the before/after user-code hooks around
' the proxy update, then pushes a sync record and refreshes the cached lookup list before
' accepting changes.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Public Class PersonaViewModel
    Inherits RecordCardBaseViewModel(Of PersonaModel)
    ''' <summary>
    ''' Backing field for vmLK, hidden from the debugger's variable windows.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vmLK As ObservableCollection(Of ILKPersonaViewModel)

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the record ID.
    ''' </summary>
    <VSEditor("tblPersona", "Persona")>
    Public Property Persona As Guid
        Get
            ' Inside a VB property Get, assigning to the property name sets the return value, so
            ' each branch below chooses what the getter returns.
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed parsed GUID so the designer has a value without a
                ' loaded model.
                Persona = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                If ItemModel IsNot Nothing Then
                    ' A loaded model takes priority over the lookup row.
                    Persona = ItemModel.Persona
                ElseIf LKPersonaViewModel IsNot Nothing Then
                    ' The lookup row stores the key under the column name "ID", not under the
                    ' property name.
                    Persona = LKPersonaViewModel.GetValue(Of Guid)("ID")
                Else
                    ' Nothing assigned to a Guid gives Guid.Empty, so the getter returns the empty
                    ' GUID when neither source is available.
                    Persona = Nothing
                End If

            End If
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel without a check, so a model must be loaded before
            ' the key is assigned (SetRecordID goes through here). The old value is captured first
            ' so PropertyModified receives the value before the change.
            Dim oldValue As Guid = ItemModel.Persona
            If ChangePropertyValue(ItemModel.Persona, value) Then
                RaisePropertyChanged(NameOf(Persona))
            End If
            ' Called whether or not ChangePropertyValue reported a change.
            PropertyModified(NameOf(Persona), oldValue)
        End Set
    End Property
    Public ReadOnly Property Persona_Label() As String
        Get
            Dim _label As String = ""
            ' UserGetLabelDsc fills _label by reference and returns True when user code supplies a
            ' label; otherwise the ensemble text lookup is used with "Persona" as the default
            ' text.
            If Not UserGetLabelDsc(NameOf(Persona), _label) Then
                _label = EnsembleViewModel.GetTextString(NameOf(Persona), "Persona")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Persona_Visible() As Boolean
        Get

            ' Unknown and unmatched results hide the field. For ViewModeDependant, both branches
            ' of the inner Select are empty, so the key is shown in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(Persona))
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeDependant
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewEdit
                        Case Else
                    End Select
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Persona_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(Persona))
            ' In VB, Nothing = "" is True, so a Nothing tooltip from user code also falls back to
            ' the default text.
            Return If(_ToolTip = "", "Enter Persona", _ToolTip)

        End Get
    End Property

    <VSEditor("tblPersona", "PersonaDsc", MaxLength:=100)>
    Public Property PersonaDsc As String
        Get

            If Bootstrapper.isDesignMode Then
                ' Sets the design-time return value. Outside design mode, the branches below
                ' return directly.
                PersonaDsc = "(PersonaDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PersonaDsc
                ElseIf LKPersonaViewModel IsNot Nothing Then
                    Return LKPersonaViewModel.GetValue(Of String)(NameOf(PersonaDsc))
                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(value As String)
            ' A Nothing value is ignored: no model change, no notification and no PropertyModified
            ' call.
            If value Is Nothing Then
                ' Don't allow null value (will end up with a saving a different value to db)
            Else
                ' As with Persona, the old value is captured for PropertyModified, and ItemModel
                ' must be non-null on this path.
                Dim oldValue As String = ItemModel.PersonaDsc

                If ChangePropertyValue(ItemModel.PersonaDsc, value) Then
                    RaisePropertyChanged(NameOf(PersonaDsc))
                End If
                PropertyModified(NameOf(PersonaDsc), oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property PersonaDsc_Label() As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(PersonaDsc), _label) Then
                _label = EnsembleViewModel.GetTextString(NameOf(PersonaDsc), "Persona")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PersonaDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeDependant
                    ' In ViewEdit mode the description is hidden when empty. VB treats Nothing as
                    ' equal to "", so a missing description hides it too. Every other view mode
                    ' shows it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewEdit
                            If PersonaDsc = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(PersonaDsc))
            Return If(_ToolTip = "", "Enter PersonaDsc", _ToolTip)

        End Get
    End Property

    <VSEditor("tblPersona", "PersonaFullDsc", MaxLength:=10000)>
    Public Property PersonaFullDsc As String
        Get

            ' The long description is not loaded with the record. It is read on demand, and the
            ' getter returns whatever ItemModel holds at that moment.
            If Bootstrapper.isDesignMode Then
                PersonaFullDsc = "(PersonaFullDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Starts a fetch only for records that already exist on the server (not
                    ' AddNew), have not been read yet, and have no read in progress. The Reading
                    ' flag stops repeated binding reads from starting duplicate requests while one
                    ' is awaited.
                    If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.AddNew AndAlso
                        ItemModel.PersonaFullDsc_Read = False AndAlso
                        ItemModel.PersonaFullDsc_Reading = False Then
                        ' ReadPersonaFullDsc is an Async Sub and is not awaited. This getter
                        ' returns the current, possibly empty, value straight away, and the read
                        ' raises PropertyChanged later so bindings fetch again.
                        ReadPersonaFullDsc()
                    End If
                    Return ItemModel.PersonaFullDsc
                ElseIf LKPersonaViewModel IsNot Nothing Then
                    Return LKPersonaViewModel.GetValue(Of String)(NameOf(PersonaFullDsc))
                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(value As String)
            If value Is Nothing Then
                ' Don't allow null value (will end up with a saving a different value to db)
            Else
                Dim oldValue As String = ItemModel.PersonaFullDsc

                If ChangePropertyValue(ItemModel.PersonaFullDsc, value) Then
                    RaisePropertyChanged(NameOf(PersonaFullDsc))
                End If

                ' Sets the Modified flag even when ChangePropertyValue found the value unchanged.
                ItemModel.PersonaFullDsc_Modified = True
                PropertyModified(NameOf(PersonaFullDsc), oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property PersonaFullDsc_Label() As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(PersonaFullDsc), _label) Then
                _label = EnsembleViewModel.GetTextString(NameOf(PersonaFullDsc), "Persona Full")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PersonaFullDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeDependant
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewEdit
                            ' Hides the long description in ViewEdit mode while it is empty,
                            ' including before the lazy read finishes. ReadPersonaFullDsc raises
                            ' PersonaFullDsc_Visible so this is re-evaluated afterwards.
                            If PersonaFullDsc = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip(NameOf(PersonaFullDsc))
            Return If(_ToolTip = "", "Enter PersonaFullDsc", _ToolTip)

        End Get
    End Property

    ''' <summary>
    ''' The user-code abbreviation wins. Otherwise the lookup view model's abbreviation is used, or
    ''' one derived from DisplayName when there is no lookup view model.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim _abbrvDsc As String = GetAbbrv()
                If _abbrvDsc = "" Then
                    If LKViewModel Is Nothing Then
                        _abbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        _abbrvDsc = LKViewModel.AbbrvDsc
                    End If
                End If
                Return _abbrvDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Order of preference: GetDisplayName user code, then the lookup view model's name, then
    ''' PersonaDsc. For example, a newly added record with a blank description shows "Adding New
    ''' Record".
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim _displayName As String = GetDisplayName()
            If _displayName = "" Then
                If LKViewModel Is Nothing Then
                    _displayName = CoreFunctions.IIf(Of String)(PersonaDsc Is Nothing, "", PersonaDsc)
                    If _displayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then _displayName = "Adding New Record"
                Else
                    _displayName = LKViewModel.DisplayName
                End If
            End If
            Return _displayName
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-code width overrides the default. Zero or negative falls back to
            ' 800, and the hook is called twice when it wins.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If

            ' Default Width 
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with a default of 320.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If

            ' Default Height 
            Return 320
        End Get
    End Property
#End Region

#Region " Lookup Lists "
    ''' <summary>
    ''' Private wrapper around _vmLK.
    ''' </summary>
    Private Property vmLK As ObservableCollection(Of ILKPersonaViewModel)
        Get
            Return _vmLK
        End Get
        Set(value As ObservableCollection(Of ILKPersonaViewModel))
            _vmLK = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the base LKViewModel under the Persona-specific type, so the getters above can read
    ''' lookup columns through GetValue.
    ''' </summary>
    Public ReadOnly Property LKPersonaViewModel As LKPersonaViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#Region " Constructors "
    ' Used for testing
    Sub New()

    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaViewModel and sets its parents 
    ''' References to other objects
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ViewModel"></param>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ViewModel As ICommonViewModel = Nothing)

        ' ParentViewModel defaults to the parent record card when no separate view model is
        ' passed.
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub
#End Region

#Region " Public Functions "
    ''' <summary>
    ''' Persona has no lookup values to set, so the hook always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim Success As Boolean = True

        Return Success
    End Function
    ''' <summary>
    ''' No dependency lists to clear for this record.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub
    ''' <summary>
    ''' No linked tables. GetItem still calls this after each load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Routed through the Persona setter, so the change is notified and recorded by
    ''' PropertyModified; this requires ItemModel to be set.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.Persona = ID
    End Sub
    ''' <summary>
    ''' Builds a view model with an empty model and an empty lookup view model so designers can bind
    ''' to it without a server.
    ''' </summary>
    Public Shared ReadOnly Property PersonaViewModel_DesignMode As PersonaViewModel
        Get
            ' Setup Model Data when in designmode
            Dim PersonaViewModel As New PersonaViewModel

            ' Setup Model Data when in designmode
            Dim PersonaModel As New PersonaModel
            PersonaViewModel.ItemModel = PersonaModel

            ' Setup Child Object Data when in designmode
            Dim _LKPersonaModel As New LKPersonaModel
            Dim LKPersonaViewModel As New LKPersonaViewModel
            LKPersonaViewModel.LKPersonaModel = _LKPersonaModel
            PersonaViewModel.LKViewModel = LKPersonaViewModel

            Return PersonaViewModel

        End Get
    End Property
#End Region

#Region " Private Functions "

#End Region

#Region " User Code - doesnt get regenerated "

    ''' <summary>
    ''' Awaits the server read of the long description. On success it sets the Read flag before
    ''' storing the text, then raises change notifications for the value and its visibility. On
    ''' failure it shows an error and leaves Read False, so a later getter call can try again.
    ''' </summary>
    Private Async Sub ReadPersonaFullDsc()


        ItemModel.PersonaFullDsc_Reading = True

        Dim PersonaProxy As New PersonaProxy()
        Dim Reply = Await PersonaProxy.GetPersonaPersonaFullDscAsync(Persona)

        If Reply.Success Then
            ItemModel.PersonaFullDsc_Read = True
            ItemModel.PersonaFullDsc = Reply.ReplyObject
            RaisePropertyChanged(NameOf(PersonaFullDsc))
            RaisePropertyChanged(NameOf(PersonaFullDsc_Visible))
            ' Passes "" as the old value and False as the third argument, unlike the setter calls.
            PropertyModified(NameOf(PersonaFullDsc), "", False)
        Else
            DisplayErrorMessage("Get Persona PersonaFullDsc", Reply.ErrorContext)
        End If

        ' Cleared on both success and failure so later reads are not blocked.
        ItemModel.PersonaFullDsc_Reading = False
    End Sub

    ''' <summary>
    ''' Stores the ID that the parameterless overload uses for the proxy call and the not-found
    ''' message.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerModelReplyContext As ServerModelReplyContext(Of PersonaModel)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, it returns a new reply without touching the proxy or the
        ' model.
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' LoadLookups also sets LookupsLoaded itself, so the flag ends up True either way for this
        ' class.
        LookupsLoaded = Await LoadLookups()

        ' Ok to update so Before Update
        BeforeGetItem()

        Dim PersonaProxy As New PersonaProxy()
        ServerModelReplyContext = Await PersonaProxy.GetPersonaAsync(ID)

        If ServerModelReplyContext.Success Then

            ' A successful call with no model means the ID does not exist. The reply is turned
            ' into a failure carrying a "not found" message, and the current ItemModel is kept.
            If ServerModelReplyContext.Model Is Nothing Then
                ServerModelReplyContext.ResultInformation = ""
                ServerModelReplyContext.Success = False
                ServerModelReplyContext.ErrorContext = New ErrorContext(String.Format("Persona with ID {0} not found", ID))
                Return ServerModelReplyContext.ToServerReplyContext
            End If

            ' Replacing ItemModel resets the lazy-read flags to whatever the new model carries, so
            ' the long description is fetched again for the new record.
            ItemModel = ServerModelReplyContext.Model

            LoadLinkedTables()

            AfterGetItem()

            ' Notify the view that model has changed and update to its state. 
            RaisePropertyChanged("")
            ' Cleared after the refresh so the load itself does not count as an unsaved edit.
            Modified = False

        End If
        Return ServerModelReplyContext.ToServerReplyContext


    End Function
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        ' Fetches the lookup row only when no lookup view model exists yet; otherwise it returns a
        ' new reply without a server call. The Using block disposes the proxy once the reply has
        ' been handled.
        If LKViewModel Is Nothing Then
            Using LKProxy As New PersonaProxy()
                Dim LKreply = Await LKProxy.PersonaLookupItemAsync(ID)
                ' initiate the update of the parent records linked table record so it doesnt have to go to the database
                If LKreply.Success Then
                    ' The returned persona lookup row becomes the lookup view model.
                    LKViewModel = New LKPersonaViewModel With {.LKPersonaModel = LKreply.Model}
                    Await LoadLookups()
                End If
                Return LKreply
            End Using

        Else
            ' Return continue OK as is already has a valid model set
            Return New ServerReplyContext
        End If

    End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' A failed OKToSave reply is returned unchanged, before the screen-update bracket starts.
        Dim OKToSaveReply = OKToSave()
        If OKToSaveReply.Success = False Then Return OKToSaveReply

        ' Every path below reaches EndScreenUpdate, because no branch returns early after this
        ' point.
        StartScreenUpdate($"Updating {DisplayName}")

        Dim ServerReplyContext As ServerReplyContext
        ServerReplyContext = Await BeforeUpdateUserCode()

        If ServerReplyContext.Success Then

            Dim PersonaProxy As New PersonaProxy

            ' Nothing is sent when the model is unchanged, and the reply from BeforeUpdateUserCode
            ' is returned.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                ' UpdateStages and UpdateProgress are both incremented for the single server call
                ' made here.
                UpdateStages += 1
                ServerReplyContext = Await PersonaProxy.UpdatePersonaAsync(ItemModel)
                UpdateProgress += 1

                If ServerReplyContext.Success Then

                    Dim LKPersonaViewModelCollection As LKPersonaViewModelCollection = Nothing
                    ' The console's displayed collection is used only when it holds Persona
                    ' lookups; otherwise the variable stays Nothing and the list update and
                    ' refresh are skipped.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKPersonaViewModelCollection Then
                        LKPersonaViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    ServerReplyContext = Await AfterUpdateUserCode()

                    If ServerReplyContext.Success Then
                        Modified = False

                        ' Runs before AcceptAllChanges, so UpdateLKData still reads this save's
                        ' added, modified or deleted state from ItemModel.
                        Await UpdateLKData(PersonaProxy, LKPersonaViewModelCollection)

                        If LKPersonaViewModelCollection IsNot Nothing Then
                            LKPersonaViewModelCollection.RefreshLookupList()
                        End If

                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' Accept Changes - Removes Adds
                        ItemModel.AcceptAllChanges()

                    End If

                End If
            End If
        End If

        EndScreenUpdate()
        Return ServerReplyContext

    End Function
    ''' <summary>
    ''' After a save, pushes a sync record or a sync delete and keeps the displayed lookup list in
    ''' step. For added or modified rows it re-reads the lookup row from the server; it appends a
    ''' new entry for an add, or swaps the model of the matching entry for a modify.
    ''' </summary>
    Public Async Function UpdateLKData(PersonaProxy As PersonaProxy, LKPersonaViewModelCollection As LKPersonaViewModelCollection) As Task
        ' Update any ViewModel and Model data that this VM caches about itself.

        If ItemModel.WasAddedOrModified Then
            ' The sync record is built from the view-model getters, so PersonaFullDsc is whatever
            ' has been read so far.
            Await PersonaProxy.UpdatePersonaToSyncAsync(True,
                             New syncPersonaModel With {
                                .Persona = Persona,
                                .PersonaDsc = PersonaDsc,
                                .PersonaFullDsc = PersonaFullDsc,
                                .Archive = Archive
                                 })
            If LKPersonaViewModelCollection IsNot Nothing Then
                Dim LKModelReply = Await PersonaProxy.PersonaLookupItemAsync(Me.Persona)
                If LKModelReply.Success Then
                    If LKModelReply.Model IsNot Nothing Then
                        Dim im As LKPersonaModel = LKModelReply.Model
                        If ItemModel.WasAdded Then
                            ' An add is appended only when the collection's list exists.
                            If LKPersonaViewModelCollection.vmLK IsNot Nothing Then
                                LKPersonaViewModelCollection.vmLK.Add(New LKPersonaViewModel With {.LKPersonaModel = im})
                            End If
                        Else
                            ' Finds the cached entry by key. When no entry matches, the list is
                            ' left unchanged.
                            Dim lk = LKPersonaViewModelCollection.vmLK.Where(Function(l) l.ID = Me.Persona).FirstOrDefault
                            If lk IsNot Nothing Then lk.LKPersonaModel = im
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            Dim im As LKPersonaModel = Nothing
            Dim lk As LKPersonaViewModel = Nothing
            If LKPersonaViewModelCollection IsNot Nothing Then
                ' For a delete, the cached entry is removed from the displayed list before the
                ' sync delete is sent.
                lk = LKPersonaViewModelCollection.vmLK.Where(Function(l) l.ID = Me.Persona).FirstOrDefault
                im = lk.LKPersonaModel
                LKPersonaViewModelCollection.vmLK.Remove(lk)
            End If

            Await PersonaProxy.DeletePersonaToSyncAsync(True, Persona)

        End If

    End Function
    ''' <summary>
    ''' Overload for callers without a displayed lookup list: it sends only the sync update or
    ''' delete.
    ''' </summary>
    Public Async Function UpdateLKData(PersonaProxy As PersonaProxy) As Task
        ' Update any ViewModel and Model data that this VM caches about itself.

        If ItemModel.WasAddedOrModified Then
            Await PersonaProxy.UpdatePersonaToSyncAsync(True,
                             New syncPersonaModel With {
                                .Persona = Persona,
                                .PersonaDsc = PersonaDsc,
                                .PersonaFullDsc = PersonaFullDsc,
                                .Archive = Archive
                                 })

        ElseIf ItemModel.WasDeleted Then

            Await PersonaProxy.DeletePersonaToSyncAsync(True, Persona)

        End If

    End Function
    ''' <summary>
    ''' Persona has no lookup lists, so it marks lookups as loaded and returns an already-completed
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
