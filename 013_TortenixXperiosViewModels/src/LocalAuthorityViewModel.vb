' Presents one local authority record to a data-bound record card. Each field reads from ItemModel
' when a full record is loaded, otherwise from the LK view model, and writes only into ItemModel
' with change notification and modification tracking. Companion _Label, _Visible and _ToolTip
' properties let user-defined settings override language-table defaults. GetItemAsync fetches the
' model through LocalAuthorityProxy and then runs the base class hooks in a fixed order.
' SaveDataAsync sends changes through the same proxy, after which UpdateLKDataAsync pushes them to
' the sync store and patches the console's shared lookup collection for additions, edits and
' deletions.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' The generic base is parameterised with LocalAuthorityModel, the type that GetItemAsync assigns
''' to ItemModel and SaveDataAsync sends back through the proxy.
''' </summary>
Public Class LocalAuthorityViewModel
    Inherits RecordCardBaseViewModel(Of LocalAuthorityModel)

#Region "Viewmodel Properties"
    ''' <summary>
    ''' Record key, bound by the editor attribute to the LocalAuthority column of tblLocalAuthority.
    ''' When no full model is loaded, reads fall back to the LK view model's "ID" value, so a card
    ''' showing only a lookup item still has a key.
    ''' </summary>
    <VSEditor("tblLocalAuthority", "LocalAuthority")> Public Property LocalAuthority() As Guid
        Get
            If (IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If (Not ItemModel Is Nothing) Then
                Return ItemModel.LocalAuthority
            ElseIf (Not LKLocalAuthorityViewModel Is Nothing) Then
                Return LKLocalAuthorityViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Writes are dropped while only the LK view model is present, so the lookup row is
            ' never edited through this property.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid = ItemModel.LocalAuthority

                ' ChangePropertyValue decides whether the value actually differed, and the
                ' notification is raised only then. PropertyModified is called in either case with
                ' the value captured before the write.
                If (ChangePropertyValue(ItemModel.LocalAuthority, value, NameOf(LocalAuthority))) Then
                    RaisePropertyChanged(NameOf(LocalAuthority))
                End If

                PropertyModified(Of Guid)(NameOf(LocalAuthority), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills DefaultString and returns True when a user-defined label exists.
    ''' Otherwise the language table supplies the text, with "Local Authority" as the fallback.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_Label() As String
        Get
            Dim DefaultString As String = ""
            'check for user defined label value
            If Not UserGetLabelDsc(NameOf(LocalAuthority), DefaultString) Then
                DefaultString = XperiosLanguage.GetLanguageString(NameOf(LocalAuthority), "Local Authority")
            End If
            Return DefaultString
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_Visible() As Boolean
        Get
            ' User code can force Hide or Show. Notspecified shows the key field in every view
            ' mode, and any other result hides it.
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthority))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_ToolTip() As String
        Get
            Dim sDummy As String
            ' A user-defined tooltip wins. An empty result falls through to the language string
            ' keyed LocalAuthority_ToolTip.
            sDummy = UserDefinedToolTip(NameOf(LocalAuthority))
            If (sDummy = "") Then
                sDummy = XperiosLanguage.GetLanguageString("LocalAuthority_ToolTip", "Enter Local Authority")
            End If
            Return sDummy
        End Get
    End Property
 
''' <summary>
''' Description column, limited to 50 characters by the editor attribute. It uses the same read
''' fallback as LocalAuthority, except that the LK value is read by property name rather than "ID".
''' </summary>
<VSEditor("tblLocalAuthority", "LocalAuthorityDsc", MaxLength:=50)> Public Property LocalAuthorityDsc() As String
        Get
            If (IsDesignMode) Then Return "(" & NameOf(LocalAuthorityDsc) & " Value)"

            If (Not ItemModel Is Nothing) Then
                Return ItemModel.LocalAuthorityDsc
            ElseIf (Not LKLocalAuthorityViewModel Is Nothing) Then
                Return LKLocalAuthorityViewModel.GetValue(Of String)(NameOf(LocalAuthorityDsc))
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the key setter, a Nothing value is ignored here, so binding cannot set the
            ' model's description to Nothing. An empty string still goes through.
            If (Not value Is Nothing AndAlso Not ItemModel Is Nothing) Then
                Dim oldValue As String = ItemModel.LocalAuthorityDsc

                If (ChangePropertyValue(ItemModel.LocalAuthorityDsc, value, NameOf(LocalAuthorityDsc))) Then
                    RaisePropertyChanged(NameOf(LocalAuthorityDsc))
                End If

                PropertyModified(Of String)(NameOf(LocalAuthorityDsc), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LocalAuthorityDsc_Label() As String
        Get
            Dim DefaultString As String = ""
            'check for user defined label value
            If Not UserGetLabelDsc(NameOf(LocalAuthorityDsc), DefaultString) Then
                ' The default label text is the same as the key's label.
                DefaultString = XperiosLanguage.GetLanguageString(NameOf(LocalAuthorityDsc), "Local Authority")
            End If
            Return DefaultString
        End Get
    End Property

    Public ReadOnly Property LocalAuthorityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthorityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Card view an empty description hides the field, so a card shows no blank
                    ' row. Nothing also hides it, because VB's = treats Nothing as equal to "".
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Card
                            If (Me.LocalAuthorityDsc = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LocalAuthorityDsc_ToolTip() As String
        Get
            Dim sDummy As String
            sDummy = UserDefinedToolTip(NameOf(LocalAuthorityDsc))
            If (sDummy = "") Then
                sDummy = XperiosLanguage.GetLanguageString("LocalAuthorityDsc_ToolTip", "Enter Local Authority")
            End If
            Return sDummy
        End Get
    End Property
    ''' <summary>
    ''' Reference number column, limited to 10 characters. It follows LocalAuthorityDsc in reading,
    ''' writing, labelling and Card-view visibility.
    ''' </summary>
    <VSEditor("tblLocalAuthority", "LocalAuthorityNo", MaxLength:=10)> Public Property LocalAuthorityNo() As String
        Get
            If (IsDesignMode) Then Return "(" & NameOf(LocalAuthorityNo) & " Value)"

            If (Not ItemModel Is Nothing) Then
                Return ItemModel.LocalAuthorityNo
            ElseIf (Not LKLocalAuthorityViewModel Is Nothing) Then
                Return LKLocalAuthorityViewModel.GetValue(Of String)(NameOf(LocalAuthorityNo))
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If (Not value Is Nothing AndAlso Not ItemModel Is Nothing) Then
                Dim oldValue As String = ItemModel.LocalAuthorityNo

                If (ChangePropertyValue(ItemModel.LocalAuthorityNo, value, NameOf(LocalAuthorityNo))) Then
                    RaisePropertyChanged(NameOf(LocalAuthorityNo))
                End If

                PropertyModified(Of String)(NameOf(LocalAuthorityNo), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LocalAuthorityNo_Label() As String
        Get
            Dim DefaultString As String = ""
            'check for user defined label value
            If Not UserGetLabelDsc(NameOf(LocalAuthorityNo), DefaultString) Then
                DefaultString = XperiosLanguage.GetLanguageString(NameOf(LocalAuthorityNo), "Local Authority No")
            End If
            Return DefaultString
        End Get
    End Property

    Public ReadOnly Property LocalAuthorityNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthorityNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Card
                            If (Me.LocalAuthorityNo = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LocalAuthorityNo_ToolTip() As String
        Get
            Dim sDummy As String
            sDummy = UserDefinedToolTip(NameOf(LocalAuthorityNo))
            If (sDummy = "") Then
                sDummy = XperiosLanguage.GetLanguageString("LocalAuthorityNo_ToolTip", "Enter Local Authority No")
            End If
            Return sDummy
        End Get

    End Property

    ''' <summary>
    ''' GetAbbrv from the base wins. If it is empty, the LK view model's own AbbrvDsc is used when
    ''' one is attached; otherwise CoreFunctions derives an abbreviation from DisplayName. Design
    ''' mode shows a fixed "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If (IsDesignMode) Then Return "AB"

            Dim sDummy As String
            sDummy = GetAbbrv()
            If sDummy = "" Then
                If LKViewModel Is Nothing Then
                    sDummy = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    sDummy = LKViewModel.AbbrvDsc
                End If
            End If
            Return sDummy
        End Get
    End Property

    ''' <summary>
    ''' The order is the base GetDisplayName, then the LK view model's name, then the description.
    ''' The LK name wins even when ItemModel is loaded. For example, with IsAdded True and
    ''' LocalAuthorityDsc Nothing, the header reads "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim sDummy As String
            sDummy = GetDisplayName()
            If (sDummy = "") Then
                If LKViewModel Is Nothing Then
                    sDummy = If(LocalAuthorityDsc Is Nothing, "", LocalAuthorityDsc)
                    If (sDummy = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded) Then
                        sDummy = "Adding New Record"
                    End If
                Else
                    sDummy = LKViewModel.DisplayName
                End If
            End If
            Return sDummy
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Typed view of the base LKViewModel. DirectCast returns Nothing when LKViewModel is Nothing
    ''' and throws InvalidCastException if it holds another type.
    ''' </summary>
    Public ReadOnly Property LKLocalAuthorityViewModel() As LKLocalAuthorityViewModel
        Get
            Return DirectCast(LKViewModel, LKLocalAuthorityViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Assigned only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel() As LocalAuthorityViewModel

#Region "Viewmodel Implementation - non-mvvm"

    ''' <summary>
    ''' Skips the root and parent setup and the InitialiseViewModel call made by the other
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Root, parent and ComplexViewModel are all assigned before InitialiseViewModel, so it runs
    ''' with them already set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)

        'set the root viewmodel , viewmodel that initiated the call to itself
        MyBase.SetRootViewModel(RootViewModel)

        'set the parent viewmodel , the viewmodel that initiated the call to itself
        Me.ParentViewModel = ParentViewModel

        MyBase.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Nothing to set up, so it always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean

        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        ' DirectCast requires the argument to be a LocalAuthorityViewModel; any other
        ' IRecordCardBaseViewModel throws.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, LocalAuthorityViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Goes through the LocalAuthority setter, so it takes effect only once ItemModel exists, and
    ''' it is tracked as a modification.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.LocalAuthority = ID
    End Sub

    ''' <summary>
    ''' ID is stored first because the other overload reads Me.ID for the fetch.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no reload is needed, an empty ServerReplyContext is
        ' returned and ItemModel is left unchanged.
        If (Not Await UpdateRequiredAsync()) Then Return New ServerReplyContext()

        Me.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        Dim result = Await (New LocalAuthorityProxy(UseMaster)).GetLocalAuthorityModelAsync(Me.ID)

        If (result.Success = True) Then

            ' A successful call with no model means nothing matched the ID. It is turned into a
            ' failure with an error naming the ID, and ItemModel keeps its previous value.
            If (result.Model Is Nothing) Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext("LocalAuthority with ID " + Me.ID.ToString + " not found")
                Return result.ToServerReplyContext()
            End If

            ' ItemModel is replaced before the linked-table load and AfterGetItemAsync, so both
            ' see the new record. Modified is cleared last, so any changes made during loading
            ' don't leave the card marked as modified.
            Me.ItemModel = result.Model

            'load linked tables
            Await LoadLinkedTablesAsync()

            'perform any post get item action
            Await AfterGetItemAsync()

            MyBase.Modified = False
        End If

        Return result.ToServerReplyContext()

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' Fetches only when no LK view model is attached yet. Otherwise an empty reply is returned
        ' without a server call.
        If (LKViewModel Is Nothing) Then

            Using proxy As New LocalAuthorityProxy(UseMaster)
                Dim result = Await proxy.LocalAuthorityLookupItemAsync(Me.ID)

                If (result.Success = True) Then
                    ' The new LK view model then backs the fallback reads of LocalAuthority,
                    ' LocalAuthorityDsc and LocalAuthorityNo while ItemModel is Nothing.
                    LKViewModel = New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = result.Model}

                    Await LoadLookupsAsync()
                End If

                Return result
            End Using
        End If

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' There are no linked tables, so it completes with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' User-code gate: if it fails, nothing is saved and its result is returned as is.
        Dim updateResult = Await BeforeUpdateProcessUserCodeAsync()

        If (updateResult.Success = True) Then
            Dim proxy As New LocalAuthorityProxy(UseMaster)

            ' An unchanged model skips the server call but still reaches
            ' AfterUpdateProcessUserCodeAsync below.
            If (ItemModel.IsAddedOrModifiedOrDeleted) Then

                'perform any pre-save steps required
                updateResult = Await BeforeUpdateUserCodeAsync()

                ' The stage count and the progress count are each raised by one around the single
                ' server update.
                UpdateStages = UpdateStages + 1 'update progress

                updateResult = Await proxy.UpdateLocalAuthorityModelAsync(ItemModel)
                UpdateProgress = UpdateProgress + 1

                If (updateResult.Success = True) Then

                    'perform any post save steps required
                    updateResult = Await AfterUpdateUserCodeAsync()

                    If (updateResult.Success = True) Then

                        'reset the viewmodel
                        Modified = False

                        ' The lookup collection is patched only when the console's current display
                        ' container holds an LKLocalAuthorityViewModelCollection. Otherwise
                        ' Nothing is passed and UpdateLKDataAsync updates just the sync store.
                        Dim VMLKViewModelCollection As LKLocalAuthorityViewModelCollection = Nothing

                        If (TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKLocalAuthorityViewModelCollection) Then
                            VMLKViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKLocalAuthorityViewModelCollection)
                        End If

                        'update lk data
                        Await UpdateLKDataAsync(proxy, VMLKViewModelCollection)

                        If Not VMLKViewModelCollection Is Nothing Then
                            'refresh lookup list based on any additions/deletions/changes
                            VMLKViewModelCollection.RefreshLookupList()
                        End If

                        'reset recordcard headers
                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' By this point the LKViewModel notification has told header bindings to
                        ' re-read it. AcceptAllChanges comes last, after UpdateLKDataAsync has
                        ' used the model's Was flags to choose its branch.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If


            ' Reached both after a successful save and when nothing needed saving.
            If (updateResult.Success = True) Then
                'perfom sny post save steps required
                updateResult = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return updateResult
    End Function

    ''' <summary>
    ''' Runs after a successful save. For an added or modified record it writes the current values
    ''' to the sync store, then either adds the fresh lookup row to the collection and makes it
    ''' current (new record) or swaps it into the LK view model with the same ID (edit). For a
    ''' deleted record it removes the matching LK view model and resets the selection before sending
    ''' the deletion to the sync store.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LocalAuthorityProxy As LocalAuthorityProxy, LKLocalAuthorityViewModelCollection As LKLocalAuthorityViewModelCollection) As Task
        If (ItemModel.WasAddedOrModified()) Then

            Dim LKLocalAuthorityModel As LKLocalAuthorityModel
            Dim CurrentLKViewModel As LKLocalAuthorityViewModel

            ' The sync copy is built from this view model's properties, which read ItemModel at
            ' this point, and it carries only the key, description, number and Archive.
            Dim updateSyncResult = Await LocalAuthorityProxy.UpdateLocalAuthorityToSyncAsync(True, New LocalAuthorityModel() With {.LocalAuthority = Me.LocalAuthority, .LocalAuthorityDsc = Me.LocalAuthorityDsc, .LocalAuthorityNo = Me.LocalAuthorityNo, .Archive = Me.Archive})


            If (Not LKLocalAuthorityViewModelCollection Is Nothing) Then
                Dim result = Await LocalAuthorityProxy.LocalAuthorityLookupItemAsync(Me.LocalAuthority)

                If (result.Success = True AndAlso Not result.Model Is Nothing) Then
                    LKLocalAuthorityModel = result.Model

                    If (ItemModel.WasAdded()) Then
                        'create a new lookup item and add this to the collection

                        If (Not LKLocalAuthorityViewModelCollection.VMLK Is Nothing) Then

                            CurrentLKViewModel = New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = LKLocalAuthorityModel}

                            LKLocalAuthorityViewModelCollection.VMLK.Add(CurrentLKViewModel)

                            Await LKLocalAuthorityViewModelCollection.SetCurrentLKViewModelAsync(CurrentLKViewModel)

                        End If

                    Else
                        If (Not LKLocalAuthorityViewModelCollection Is Nothing AndAlso Not LKLocalAuthorityViewModelCollection.VMLK Is Nothing) Then
                            ' FirstOrDefault gives Nothing when the row isn't in the list, so
                            ' editing a record that the lookup doesn't hold leaves the collection
                            ' as it was.
                            CurrentLKViewModel = LKLocalAuthorityViewModelCollection.VMLK.Where(Function(SO) SO.ID = ID).FirstOrDefault()

                            If Not CurrentLKViewModel Is Nothing Then
                                'update current lk viewmodel with new model data

                                CurrentLKViewModel.LKLocalAuthorityModel = LKLocalAuthorityModel

                            End If
                        End If
                    End If

                End If

            End If

        ElseIf (ItemModel.WasDeleted) Then


            Dim CurrentLKViewModel As LKLocalAuthorityViewModel = Nothing
            Dim LKLocalAuthorityModel As LKLocalAuthorityModel

            If (Not LKLocalAuthorityViewModelCollection Is Nothing) Then
                CurrentLKViewModel = LKLocalAuthorityViewModelCollection.VMLK.Where(Function(LKVM) LKVM.ID = ID).FirstOrDefault()

                LKLocalAuthorityModel = If(CurrentLKViewModel Is Nothing, Nothing, CurrentLKViewModel.LKLocalAuthorityModel)

                LKLocalAuthorityViewModelCollection.VMLK.Remove(CurrentLKViewModel)

                ' With an empty filtered list the current item is cleared; otherwise
                ' SetSelectedAsync(-1) is called on the remaining list.
                If (LKLocalAuthorityViewModelCollection.VMFilteredLK.Count = 0) Then
                    Await LKLocalAuthorityViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKLocalAuthorityViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The sync deletion is sent whether or not a lookup collection was passed.
            Dim updateSyncResult = Await LocalAuthorityProxy.DeleteLocalAuthorityToSyncAsync(True, LocalAuthority)
        End If
    End Function

    ''' <summary>
    ''' Overload for callers without a lookup collection. It updates only the sync store, using the
    ''' same added/modified and deleted branches.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LocalAuthorityProxy As LocalAuthorityProxy) As Task
        If (ItemModel.WasAddedOrModified()) Then

            Dim updateSyncResult = Await LocalAuthorityProxy.UpdateLocalAuthorityToSyncAsync(True, New LocalAuthorityModel() With {.LocalAuthority = Me.LocalAuthority, .LocalAuthorityDsc = Me.LocalAuthorityDsc, .LocalAuthorityNo = Me.LocalAuthorityNo, .Archive = Me.Archive})

        ElseIf (ItemModel.WasDeleted) Then

            Dim updateSyncResult = Await LocalAuthorityProxy.DeleteLocalAuthorityToSyncAsync(True, LocalAuthority)

        End If
    End Function


    ''' <summary>
    ''' There are no lookups to load, so the flag is set here as well as by the assignment in
    ''' GetItemAsync.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function
#End Region

End Class
