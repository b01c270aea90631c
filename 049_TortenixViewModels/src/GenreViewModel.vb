' Binds one genre record to the UI. Each field property reads from the loaded ItemModel and falls
' back to the lookup view model when no full record is loaded. Each field also has label,
' visibility and tooltip properties that try user overrides before defaults. GetItem loads the
' full record through GenreProxy, and GetLookupItem fetches only the lookup row for Me.ID. Save
' runs validation and the user hooks around UpdateGenreAsync. UpdateLKData then writes the change
' to the sync store and patches the console's lookup collection, so lists show the edit without a
' reload.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel

''' <summary>
''' A record-card view model specialised for GenreModel. ItemModel, LKViewModel, ID, Modified and
''' the User* override hooks are not declared here and are used as inherited members.
''' </summary>
Public Class GenreViewModel
    Inherits RecordCardBaseViewModel(Of GenreModel)

#Region "Strongly Typed Properties"


    <VSEditor("tblGenre", "Genre")>
    Public Property Genre As Guid
        Get
            ' The getter tries sources in order: design mode, then the loaded ItemModel, then the
            ' lookup row's ID column. After GetItem, the card's own value therefore wins over the
            ' cached lookup value.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Genre
            ElseIf LKGenreViewModel IsNot Nothing Then
                Return LKGenreViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            ' The setter reads and writes ItemModel directly, so it needs a loaded record (from
            ' GetItem or the design-mode factory). oldValue is captured before the change so
            ' PropertyModified can report the prior value.
            Dim oldValue As Guid = ItemModel.Genre
            ' PropertyChanged is raised only when ChangePropertyValue reports a change, but
            ' PropertyModified is called either way.
            If ChangePropertyValue(ItemModel.Genre, Value, "Genre") Then
                RaisePropertyChanged("Genre")
            End If
            PropertyModified("Genre", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Genre_Label As String
        Get
            Dim userLabel As String = ""
            ' UserGetLabelDsc fills userLabel and returns True when the user has defined a label.
            ' Otherwise EnsembleViewModel.GetTextString supplies the text for this field name.
            If Not UserGetLabelDsc("Genre", userLabel) Then
                Return EnsembleViewModel.GetTextString("Genre", "Genre")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Genre_Visible As Boolean
        Get
            ' Visibility follows the user-configured rule for this field. A value matched by none
            ' of the three cases falls through to hidden.
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenDataExists
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Genre_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Genre")
            ' An empty user tooltip falls back to a generic "Enter <field>" prompt.
            If tt = "" Then tt = "Enter Genre"
            Return tt
        End Get
    End Property
    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
    Public Property GenreDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(GenreDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GenreDsc
            ElseIf LKGenreViewModel IsNot Nothing Then
                Return LKGenreViewModel.GetValue(Of String)("GenreDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' An assignment of Nothing is ignored entirely, so GenreDsc keeps its value and no
            ' modification is recorded.
            If Value IsNot Nothing Then
                Dim oldValue As String = ItemModel.GenreDsc
                If ChangePropertyValue(ItemModel.GenreDsc, Value, "GenreDsc") Then
                    RaisePropertyChanged("GenreDsc")
                End If
                PropertyModified("GenreDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GenreDsc_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("GenreDsc", userLabel) Then
                Return EnsembleViewModel.GetTextString("GenreDsc", "Genre")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property GenreDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenDataExists
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' Only Detail view applies the data check; other view modes stay visible.
                        ' In VB, Nothing compares equal to "", so a lookup-only card with no
                        ' description hides the field too.
                        If GenreDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GenreDsc_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("GenreDsc")
            If tt = "" Then tt = "Enter GenreDsc"
            Return tt
        End Get
    End Property
    <VSEditor("tblGenre", "Position")>
    Public Property Position As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Position
            ElseIf LKGenreViewModel IsNot Nothing Then
                Return LKGenreViewModel.GetValue(Of Integer)("Position")
            Else
                ' Returning Nothing from an Integer property yields 0. With neither model loaded,
                ' Position reads 0, and Position_Visible hides it in Detail view.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Integer)
            Dim oldValue As Integer = ItemModel.Position
            If ChangePropertyValue(ItemModel.Position, Value, "Position") Then
                RaisePropertyChanged("Position")
            End If
            PropertyModified("Position", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Position", userLabel) Then
                Return EnsembleViewModel.GetTextString("Position", "Position")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenDataExists
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' Zero counts as "no data" here. A genre at Position 0 is hidden in Detail
                        ' view under this rule, while one at Position 3 shows.
                        If Position = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Position")
            If tt = "" Then tt = "Enter Position"
            Return tt
        End Get
    End Property


#End Region

#Region "Common Properties"

    Public ReadOnly Property AbbrvDsc As String
        Get
            ' The abbreviation from GetAbbrv is preferred. If it is empty, one is derived from
            ' DisplayName when no lookup row exists; otherwise the lookup row's abbreviation is
            ' used.
            If Bootstrapper.isDesignMode() Then Return "AB"
            Dim retAbbrv As String = GetAbbrv()
            If retAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    retAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    retAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return retAbbrv
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' The name is resolved as a chain. First comes GetDisplayName; if that is empty and
            ' there is no lookup row, the description is used. If the description is also empty
            ' and the record is newly added, "Adding New Record" is shown. For example, an
            ' existing record with an empty description yields "". When a lookup row is present,
            ' its DisplayName replaces the description.
            Dim rtnName As String = GetDisplayName()
            If rtnName = "" Then
                If LKViewModel Is Nothing Then
                    ' Nothing is mapped to "" so the empty check below covers both cases.
                    rtnName = IIf(GenreDsc Is Nothing, "", GenreDsc)
                    If rtnName = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded() Then
                                rtnName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    rtnName = LKViewModel.DisplayName
                End If
            End If
            Return rtnName
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins; zero or a negative value falls back to 800. Height below
            ' follows the same rule with 320.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 320
        End Get
    End Property

#End Region

#Region "Lookup ViewModels"


    Private Property vmLK As ObservableCollection(Of ILKGenreViewModel)
    ''' <summary>
    ''' A typed view of LKViewModel. The field getters use it as their fallback when ItemModel is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LKGenreViewModel As LKGenreViewModel
        Get
            Return LKViewModel
        End Get
    End Property


#End Region

#Region "Constructor"

    ''' <summary>
    ''' A parameterless constructor, used by GenreViewModel_DesignMode.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no explicit view model is passed, the parent record card also serves as
        ' ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    ''' <summary>
    ''' Genre has no lookup values to set, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim gotLookups As Boolean = True

        Return gotLookups
    End Function

    Protected Overrides Sub ClearDependencyLists()

    End Sub
    ''' <summary>
    ''' Genre has no linked tables, but GetItem still calls this hook after every successful load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' The ID goes through the Genre setter. It is written into ItemModel, marked through
    ''' PropertyModified, and requires ItemModel to be loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Genre = ID
    End Sub

#End Region

    ''' <summary>
    ''' Builds an instance with empty models so design surfaces can bind every property. In design
    ''' mode the getters return sample values instead of reading these models.
    ''' </summary>
    Public Shared ReadOnly Property GenreViewModel_DesignMode As GenreViewModel
        Get
            Dim vm As New GenreViewModel
            vm.ItemModel = New GenreModel
            vm.LKViewModel = New LKGenreViewModel With {.LKGenreModel = New LKGenreModel}
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' The ID is stored on the instance first, because the parameterless overload and GetLookupItem
    ''' both read Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, this returns a new empty reply and leaves the current
        ' ItemModel untouched.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded before the BeforeGetItem hook runs, so the hook can rely on them.
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()

        ' get the ITEM MODEL
        Dim GenreReply As ServerModelReplyContext(Of GenreModel)
        Dim GenreProxy As New GenreProxy
        GenreReply = Await GenreProxy.GetGenreAsync(ID, False)
        If GenreReply.Success() Then
            ' A successful call with no model is turned into a failure carrying a "not found"
            ' error. Callers can therefore treat Success as meaning ItemModel was replaced.
            If GenreReply.Model Is Nothing Then
                GenreReply.ResultInformation = ""
                GenreReply.Success = False
                GenreReply.ErrorContext = New ErrorContext(String.Format("Genre with ID {0} not found", ID), "", "")
                Return GenreReply.ToServerReplyContext
            End If
            ItemModel = GenreReply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' After the model is swapped and the hooks run, bindings are refreshed. Modified is
            ' reset last so the freshly loaded card starts unedited.
            RaisePropertyChanged("")
            Modified = False
        End If
        Return GenreReply.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' This returns at once when a lookup row already exists, so repeated calls do not refetch.
        ' The fetch itself uses Me.ID, which must be set beforehand.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        ' get the LOOKUP data
        Dim lkReply As ServerLKModelReplyContext(Of LKGenreModel)

        Using Proxy As New GenreProxy
            lkReply = Await Proxy.GenreLookupItemAsync(Me.ID, False)

            If lkReply.Success Then
                ' On success the lookup view model is replaced and lookups are reloaded. On
                ' failure LKViewModel stays Nothing and the failed reply is returned as is.
                LKViewModel = New LKGenreViewModel With {.LKGenreModel = lkReply.Model}
                Await LoadLookups()
            End If

            Return lkReply
        End Using

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' A validation failure returns before StartScreenUpdate, so there is no screen update to
        ' end. Every later path reaches EndScreenUpdate.
        Dim reply As ServerReplyContext = OKToSave()
        If Not reply.Success Then Return reply

        StartScreenUpdate("Updating " & DisplayName, 0)

        reply = Await BeforeUpdateUserCode()
        If reply.Success Then

            Dim proxy As New GenreProxy
            ' Unchanged records skip the server call. The reply then stays as the successful
            ' BeforeUpdateUserCode result.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' UpdateStages and UpdateProgress each advance by one around the single server
                ' update and feed the screen-update progress.
                UpdateStages += 1
                reply = Await proxy.UpdateGenreAsync(ItemModel, False)
                UpdateProgress += 1

                If reply.Success Then

                    Dim vmGenreSync As LKGenreViewModelCollection = Nothing
                    ' The console's shared lookup collection is used only when it currently holds
                    ' genre lookups. Otherwise vmGenreSync stays Nothing and only the sync store
                    ' is updated.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKGenreViewModelCollection Then
                        vmGenreSync = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    reply = Await AfterUpdateUserCode()
                    If reply.Success Then
                        ' Order here: Modified is cleared, UpdateLKData reads the WasAdded,
                        ' WasModified and WasDeleted state, the list is refreshed, and only then
                        ' does AcceptAllChanges run on ItemModel.
                        Modified = False

                        Await UpdateLKData(proxy, vmGenreSync)

                        If vmGenreSync IsNot Nothing Then vmGenreSync.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        EndScreenUpdate()
        Return reply


    End Function

    ''' <summary>
    ''' Mirrors a saved change into the sync store and the shared lookup list. Added or modified
    ''' records are sent with Genre, GenreDsc, Archive and Position; deleted records are removed
    ''' from both places.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(GenreProxy As GenreProxy, LKGenreViewModelCollection As LKGenreViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then
            Dim syncGenreModel As New syncGenreModel
            syncGenreModel.Genre = Genre
            syncGenreModel.GenreDsc = GenreDsc
            syncGenreModel.Archive = Archive
            syncGenreModel.Position = Position

            Await GenreProxy.UpdateGenreToSyncAsync(True, syncGenreModel, False)

            If LKGenreViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again from the server, so the list entry carries the
                ' lookup model as the server returns it rather than values copied from the card.
                Dim LKGenreReply = Await GenreProxy.GenreLookupItemAsync(Genre, False)
                If LKGenreReply.Success AndAlso LKGenreReply.Model IsNot Nothing Then
                    Dim lkModel = LKGenreReply.Model
                    ' see if we need to add the item to the viewmodel list
                    If ItemModel.WasAdded Then
                        If LKGenreViewModelCollection.vmLK IsNot Nothing Then
                            LKGenreViewModelCollection.vmLK.Add(New LKGenreViewModel With {.LKGenreModel = lkModel})
                        End If
                    Else
                        ' must be modified, so load the viewmodel from the current list
                        Dim lk As LKGenreViewModel = LKGenreViewModelCollection.vmLK.Where(Function(lk1) lk1.ID = Genre).FirstOrDefault
                        If lk IsNot Nothing Then
                            lk.LKGenreModel = lkModel
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            ' the item was removed from the lookup list so delete lookup item from sync
            Dim lk As LKGenreViewModel = Nothing
            If LKGenreViewModelCollection IsNot Nothing Then
                ' For a deletion, the matching list entry is removed first, and then the
                ' sync-store row is deleted by Genre ID.
                lk = LKGenreViewModelCollection.vmLK.Where(Function(lk1) lk1.ID = Genre).FirstOrDefault
                Dim lkModel As LKGenreModel = lk.LKGenreModel
                LKGenreViewModelCollection.vmLK.Remove(lk)
            End If

            Await GenreProxy.DeleteGenreToSyncAsync(True, Genre, False)
        End If

    End Function
    ''' <summary>
    ''' The same sync-store update as the overload above, without touching any on-screen collection.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(GenreProxy As GenreProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Dim syncGenreModel As New syncGenreModel
            syncGenreModel.Genre = Genre
            syncGenreModel.GenreDsc = GenreDsc
            syncGenreModel.Archive = Archive
            syncGenreModel.Position = Position
            Await GenreProxy.UpdateGenreToSyncAsync(True, syncGenreModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' the item was removed from the lookup list so delete lookup item from sync
            Await GenreProxy.DeleteGenreToSyncAsync(True, Genre, False)
        End If

    End Function

    ''' <summary>
    ''' Genre has no lookups to fetch, so this marks them loaded and returns an already completed
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Dim blnWorked As Boolean = Await Task.FromResult(True)
        Return blnWorked
    End Function


End Class
