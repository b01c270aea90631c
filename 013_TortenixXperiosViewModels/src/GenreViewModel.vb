' A record-card view model for one genre record, made up of its Guid key, a description and a
' position. Each field getter reads from the loaded ItemModel, falls back to the lookup view model
' when no item is loaded, and returns fixed values in design mode. Each field has companion label,
' visibility and tooltip properties, which take user-code overrides first and language strings
' second. GetItemAsync fills ItemModel through GenreProxy. SaveDataAsync runs the before-save
' user-code hooks, saves, and then brings the sync store and the console's shared genre lookup
' list in line with the saved record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class GenreViewModel
    Inherits RecordCardBaseViewModel(Of GenreModel)

    <VSEditor("tblGenre", "Genre")>
    Public Property Genre As Guid
        Get
            ' Design mode returns before ItemModel or the lookup is touched, so a designer can
            ' render the card with no data loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.Genre
            ' The lookup fallback reads the "ID" column rather than a column named after the
            ' property, unlike the GenreDsc and Position getters.
            If LKGenreViewModel IsNot Nothing Then Return LKGenreViewModel.GetValue(Of Guid)("ID")
            ' In a Guid property, Return Nothing yields the default Guid value.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Genre
                ' PropertyChanged is raised only when ChangePropertyValue reports True, but
                ' PropertyModified is always called with the value read before the change.
                If ChangePropertyValue(ItemModel.Genre, value, NameOf(Genre)) Then RaisePropertyChanged(NameOf(Genre))
                PropertyModified(NameOf(Genre), OldValue)
            End If
        End Set
    End Property


    Public ReadOnly Property Genre_Label As String
        Get
            Dim strUserLabelDsc As String = ""
            ' A label supplied by user code wins; otherwise the language string keyed by the
            ' property name is used, with "Genre" as the default text.
            If UserGetLabelDsc(NameOf(Genre), strUserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Genre), "Genre")
            End If
            Return strUserLabelDsc
        End Get
    End Property

    Public ReadOnly Property Genre_Visible As Boolean
        Get
            ' Explicit Hide and Show results decide directly. Notspecified shows the field in
            ' every view mode, and any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(Genre))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CoreEnums.ViewModeEnum.Create Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Genre_ToolTip As String
        Get
            ' An empty user tooltip falls back to the language key "<property>_ToolTip", for
            ' example "Genre_ToolTip" with default "Enter Genre".
            Dim strUserToolTip As String = UserDefinedToolTip(NameOf(Genre))
            If strUserToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Genre) & "_ToolTip", "Enter Genre")
            Else
                Return strUserToolTip
            End If
        End Get
    End Property


    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
    Public Property GenreDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(GenreDsc Value)"
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.GenreDsc
            If LKGenreViewModel IsNot Nothing Then Return LKGenreViewModel.GetValue(Of String)(NameOf(GenreDsc))
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so bindings can set the description to "" but never to
            ' Nothing.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.GenreDsc
                If ChangePropertyValue(ItemModel.GenreDsc, value, NameOf(GenreDsc)) Then RaisePropertyChanged(NameOf(GenreDsc))
                PropertyModified(NameOf(GenreDsc), OldValue)
            End If
        End Set
    End Property


    Public ReadOnly Property GenreDsc_Label As String
        Get
            Dim strUserLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(GenreDsc), strUserLabelDsc) = False Then
                ' The default label text is "Genre", the same default used by the Genre key label.
                Return XperiosLanguage.GetLanguageString(NameOf(GenreDsc), "Genre")
            End If
            Return strUserLabelDsc
        End Get
    End Property

    Public ReadOnly Property GenreDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GenreDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CoreEnums.ViewModeEnum.Create Then
                        ' VB string "=" treats Nothing as "", so in Create mode the field stays
                        ' hidden until a description exists. A Nothing description also counts as
                        ' empty here.
                        If GenreDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GenreDsc_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip(NameOf(GenreDsc))
            If strUserToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(GenreDsc) & "_ToolTip", "Enter Genre")
            Else
                Return strUserToolTip
            End If
        End Get
    End Property


    <VSEditor("tblGenre", "Position")>
    Public Property Position As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.Position
            If LKGenreViewModel IsNot Nothing Then Return LKGenreViewModel.GetValue(Of Integer)(NameOf(Position))
            ' Return Nothing in an Integer property gives 0.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.Position
                If ChangePropertyValue(ItemModel.Position, value, NameOf(Position)) Then RaisePropertyChanged(NameOf(Position))
                PropertyModified(NameOf(Position), OldValue)
            End If
        End Set
    End Property


    Public ReadOnly Property Position_Label As String
        Get
            Dim strUserLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Position), strUserLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Position), "Position")
            End If
            Return strUserLabelDsc
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Position))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CoreEnums.ViewModeEnum.Create Then
                        ' In Create mode a position of 0 hides the field. This includes the case
                        ' where neither ItemModel nor the lookup is set, because the getter then
                        ' returns 0.
                        If Position = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip(NameOf(Position))
            If strUserToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Position) & "_ToolTip", "Enter Position")
            Else
                Return strUserToolTip
            End If
        End Get
    End Property



    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            End If

            ' The order is a custom abbreviation from GetAbbrv, then the lookup's abbreviation,
            ' then one derived from DisplayName.
            Dim strAbbrv As String = GetAbbrv()
            If strAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    strAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return strAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Resolution order: GetDisplayName, then GenreDsc (or the lookup's DisplayName when a
            ' lookup is set). For example, a newly added item with an empty description shows
            ' "Adding New Record", while an existing item with an empty description shows "".
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    strDisplayName = If(GenreDsc Is Nothing, "", GenreDsc)
                    If strDisplayName = "" AndAlso ItemModel IsNot Nothing Then
                        If ItemModel.IsAdded = True Then Return "Adding New Record"
                    End If
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName
        End Get
    End Property


    Public ReadOnly Property LKGenreViewModel As LKGenreViewModel
        Get
            ' Nothing passes through as Nothing, but an LKViewModel of any other type makes the
            ' CType throw.
            Return CType(LKViewModel, LKGenreViewModel)
        End Get
    End Property

    Private Property ParentExtractViewModel As GenreViewModel

#Region "Initilisation Calls"


    ''' <summary>
    ''' The parameterless constructor only runs the base constructor. Root, parent and
    ''' initialisation are left for the caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel, so that call
    ''' already sees them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region


    ''' <summary>
    ''' Genre has no lookup-driven values to set, so this reports success at once.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The interface argument is converted to GenreViewModel at run time, so callers must pass
        ' a GenreViewModel instance.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub


    ''' <summary>
    ''' Genre has no dependant lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' The ID goes through the Genre setter, so it only takes effect once ItemModel is loaded.
        Me.Genre = ID
    End Sub


#Region "User Code"
    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' When the console's display container currently holds the genre lookup collection, its
        ' list is refreshed after each save. Then the base hook runs.
        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKGenreViewModelCollection Then CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKGenreViewModelCollection).RefreshLookupList()

        Return MyBase.AfterUpdateUserCodeAsync()
    End Function

#End Region

#Region "Get Data"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty reply is returned and nothing is fetched.
        If (Await UpdateRequiredAsync() = False) Then Return New ServerReplyContext

        Dim rc As ServerModelReplyContext(Of GenreModel)
        ' Lookups are loaded and BeforeGetItem runs before the server fetch, in that order.
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        rc = Await (New GenreProxy(UseMaster, False)).GetGenreModelAsync(ID)
        If rc.Success Then
            ' A successful call that returns no model is turned into a failed reply with a
            ' not-found message, and ItemModel keeps its previous value.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext(String.Format("Genre with ID {0} not found", ID), "", "")
                Return rc.ToServerReplyContext
            End If
            ItemModel = rc.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared only after linked tables and AfterGetItemAsync have run, so
            ' values set while loading do not count as user edits.
            Modified = False
        End If
        Return rc.ToServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Genre has no linked tables. An empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "LK Get Data"

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Read as "(LKViewModel Is Nothing) = False". An already loaded lookup returns an empty
        ' reply without calling the server.
        If LKViewModel Is Nothing = False Then Return New ServerReplyContext

        Using ModuleProxy As New GenreProxy(UseMaster, False)
            ' The proxy is disposed by the Using block. A failed reply is returned as is, and
            ' LKViewModel stays unset.
            Dim rc As ServerLKModelReplyContext(Of LKGenreModel) = Await ModuleProxy.GenreLookupItemAsync(ID)
            If rc.Success = True Then
                LKViewModel = New LKGenreViewModel With {.LKGenreModel = rc.Model}
                Await LoadLookupsAsync()
            End If
            Return rc
        End Using
    End Function

#End Region

#Region "Save Data"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' A failure in the pre-process hook aborts before any proxy call.
        Dim rc As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync() 'Update before UploadData
        If rc.Success = False Then Return rc

        Dim GenreProxy As New GenreProxy(UseMaster, False)

        ' An unchanged item skips saving and goes straight to the after-process hook. In that case
        ' rc still holds the successful pre-process reply.
        If ItemModel.IsAddedOrModifiedOrDeleted = True Then

            rc = Await BeforeUpdateUserCodeAsync() 'Update before SaveData

            'Perform Save
            UpdateStages += 1

            rc = Await GenreProxy.UpdateGenreModelAsync(ItemModel)
            ' UpdateStages and UpdateProgress are each incremented by one around the save call.
            UpdateProgress += 1
            If rc.Success = False Then Return rc

            'Post Save User Code
            rc = Await AfterUpdateUserCodeAsync()
            If rc.Success = False Then Return rc

            Modified = False

            Dim LKGenreViewModelCollection As LKGenreViewModelCollection = Nothing
            ' The lookup collection is only used when the console currently shows genre lookups.
            ' Otherwise Nothing is passed, and UpdateLKDataAsync only updates the sync store.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKGenreViewModelCollection Then
                LKGenreViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKGenreViewModelCollection)
            End If
            Await UpdateLKDataAsync(GenreProxy, LKGenreViewModelCollection)

            If LKGenreViewModelCollection IsNot Nothing Then LKGenreViewModelCollection.RefreshLookupList()

            RaisePropertyChanged(NameOf(LKViewModel))

            ' This runs after UpdateLKDataAsync, which branches on the item's WasAdded,
            ' WasAddedOrModified and WasDeleted flags.
            Call CType(ItemModel, BaseModel).AcceptAllChanges()

        End If

        If rc.Success = True Then
            rc = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return rc
    End Function


    Public Async Function UpdateLKDataAsync(GenreProxy As GenreProxy, LKGenreViewModelCollection As LKGenreViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then
            ' A fresh GenreModel is built from the current property values and pushed to the sync
            ' store. ItemModel itself is not passed.
            Dim GenreModel As New GenreModel With {
                .Genre = Genre,
                .GenreDsc = GenreDsc,
                .Position = Position,
                .Archive = Archive
            }

            Await GenreProxy.UpdateGenreToSyncAsync(True, GenreModel)

            ' Without a lookup collection, the sync write is the only step.
            If LKGenreViewModelCollection Is Nothing Then Exit Function

            ' The lookup row is re-read from the server, so the list shows the stored form of the
            ' record.
            Dim rc As ServerLKModelReplyContext(Of LKGenreModel) = Await GenreProxy.GenreLookupItemAsync(Genre)
            If rc.Success = False Then Exit Function
            If rc.Model Is Nothing Then Exit Function

            Dim LKGenreModel As LKGenreModel = rc.Model

            ' A new record is appended to VMLK and made current. A modified record has its
            ' existing entry, matched on LKGenreModel.ID, given the new model.
            If ItemModel.WasAdded = True Then
                If LKGenreViewModelCollection.VMLK Is Nothing Then Exit Function
                Dim LKGenreViewModel As New LKGenreViewModel With {.LKGenreModel = LKGenreModel}
                LKGenreViewModelCollection.VMLK.Add(LKGenreViewModel)
                Await LKGenreViewModelCollection.SetCurrentLKViewModelAsync(LKGenreViewModel)
            ElseIf LKGenreViewModelCollection IsNot Nothing AndAlso LKGenreViewModelCollection.VMLK Is Nothing = False Then
                Dim LKGenreViewModel As LKGenreViewModel = LKGenreViewModelCollection.VMLK.Where(Function(x) x.LKGenreModel.ID = Genre).FirstOrDefault
                If LKGenreViewModel IsNot Nothing Then LKGenreViewModel.LKGenreModel = LKGenreModel
            End If

        ElseIf ItemModel.WasDeleted Then
            Dim LKGenreViewModel As LKGenreViewModel = Nothing
            If LKGenreViewModelCollection IsNot Nothing AndAlso LKGenreViewModelCollection.VMLK IsNot Nothing Then
                ' Deleted records are matched on the lookup view model's ID and removed from VMLK.
                LKGenreViewModel = LKGenreViewModelCollection.VMLK.Where(Function(x) x.ID = Genre).FirstOrDefault
                LKGenreViewModelCollection.VMLK.Remove(LKGenreViewModel)

                ' When the filtered list is empty, the current item is cleared. Otherwise the
                ' selection is reset with -1.
                If LKGenreViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKGenreViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKGenreViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            'Perform Delete
            Await GenreProxy.DeleteGenreToSyncAsync(True, Genre)
        End If

    End Function

#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' This overload does only the sync-store update or delete. No lookup list is touched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(GenreProxy As GenreProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Dim GenreModel As New GenreModel With {
                .Genre = Genre,
                .GenreDsc = GenreDsc,
                .Position = Position,
                .Archive = Archive
            }
            Await GenreProxy.UpdateGenreToSyncAsync(True, GenreModel)
        ElseIf ItemModel.WasDeleted Then
            Await GenreProxy.DeleteGenreToSyncAsync(True, Genre)
        End If

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Genre has no lookups to load, so the flag is set and True is returned straight away.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region


End Class
