' Presents one issue classification record (an ID and a description of up to 30 characters) to the
' UI, with a label, visibility and tooltip for each field that user code can override. Getters
' read the loaded ItemModel when there is one and otherwise fall back to the lookup row held in
' LKViewModel. GetItemAsync fetches the full model through IssueClassificationProxy, and
' GetLookupItemAsync fetches only the lookup row. SaveDataAsync wraps the server update in the
' user-code hooks, then calls UpdateLKDataAsync to push a sync copy and patch the console's lookup
' collection, and clears the change tracking last.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class IssueClassificationViewModel
    Inherits RecordCardBaseViewModel(Of IssueClassificationModel)

#Region " Model Properties "

    ''' <summary>
    ''' Reads come from ItemModel when it is loaded, otherwise from the lookup row's "ID" value, so
    ''' a view model filled only by GetLookupItemAsync still reports its key. Writes reach only
    ''' ItemModel, so with no model loaded the setter has no effect.
    ''' </summary>
    <VSEditor("tblIssueClassification", "IssueClassification")>
    Public Property [IssueClassification] As Guid ' uniqueidentifier - Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueClassification
            Else
                If LKIssueClassificationViewModel IsNot Nothing Then
                    Return LKIssueClassificationViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The prior value is captured for PropertyModified, which is called even when
                ' ChangePropertyValue reports no change.
                Dim originalValue As Guid = ItemModel.IssueClassification
                If ChangePropertyValue(ItemModel.IssueClassification, value, "IssueClassification") Then
                    RaisePropertyChanged("IssueClassification")
                End If
                PropertyModified("IssueClassification", originalValue, True)
            End If
        End Set
    End Property
    ReadOnly Property IssueClassification_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label through its ByRef argument when a user label exists;
            ' otherwise the localized string keyed by the property name is used, with the English
            ' text as default.
            If UserGetLabelDsc("IssueClassification", Label) = False Then Return XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
            Return Label
        End Get
    End Property
    ReadOnly Property IssueClassification_Visible As Boolean
        Get
            ' User code decides first, and Hide or Show wins outright. Only when it leaves
            ' visibility unspecified does the view mode apply, and both card and lookup-table
            ' modes show the field. Any other enum value falls through to the final False.
            Select Case UserCodeCheckVisibility("IssueClassification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyViewMode.Card : Return True
                        Case PropertyViewMode.LookupTable : Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property IssueClassification_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence, and an empty result means none is set.
            Dim ToolTip As String = UserDefinedToolTip("IssueClassification")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("IssueClassification_ToolTip", "Enter Issue Classification")
            End If
            Return ToolTip

        End Get
    End Property

    <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
    Public Property [IssueClassificationDsc] As String ' nvarchar -
        Get
            If IsDesignMode Then
                Return "(IssueClassificationDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueClassificationDsc
            Else
                If LKIssueClassificationViewModel IsNot Nothing Then
                    Return LKIssueClassificationViewModel.GetValue(Of String)("IssueClassificationDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value never reaches the model, so this setter cannot set the description
            ' to Nothing; an empty string still passes.
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then
                    Dim OriginalValue As String = ItemModel.IssueClassificationDsc
                    If ChangePropertyValue(ItemModel.IssueClassificationDsc, value, "IssueClassificationDsc") Then
                        RaisePropertyChanged("IssueClassificationDsc")
                    End If
                    PropertyModified("IssueClassificationDsc", OriginalValue, True)
                End If

            End If
        End Set
    End Property
    ReadOnly Property IssueClassificationDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("IssueClassificationDsc", Label) = False Then Return XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            Return Label
        End Get
    End Property
    ReadOnly Property IssueClassificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In VB, Nothing compares equal to "", so on a card the description field
                        ' is hidden both when it is empty and when it is missing. The ID field, by
                        ' contrast, is always shown on a card.
                        Case PropertyViewMode.Card : If Me.IssueClassificationDsc = "" Then Return False Else Return True
                        Case PropertyViewMode.LookupTable : Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property IssueClassificationDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueClassificationDsc")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("IssueClassificationDsc_ToolTip", "Enter Issue Classification")
            End If
            Return ToolTip
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Resolution order: a user-defined abbreviation from GetAbbrv comes first. Next is the lookup
    ''' row's own AbbrvDsc when a lookup view model exists. Otherwise the abbreviation is derived
    ''' from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"
            Dim value As String = GetAbbrv()
            If value = "" Then
                If LKViewModel Is Nothing Then
                    value = GetAbbreviation(DisplayName)
                Else
                    value = LKViewModel.AbbrvDsc
                End If
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Resolution order: GetDisplayName comes first, then the lookup row's DisplayName, then the
    ''' description. An empty description on a record still in the added state shows "Adding New
    ''' Record", while a saved record with no description yields "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim value As String = GetDisplayName()
            If value = "" Then
                If LKViewModel Is Nothing Then
                    value = If(IssueClassificationDsc Is Nothing, "", IssueClassificationDsc)
                    If value = "" AndAlso ItemModel IsNot Nothing Then
                        If ItemModel.IsAdded() Then
                            value = "Adding New Record"
                        End If
                    End If
                Else
                    value = LKViewModel.DisplayName
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property LKIssueClassificationViewModel As LKIssueClassificationViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel As IssueClassificationViewModel


    ''' <summary>
    ''' Leaves root and parent unset and skips InitialiseViewModel, both of which the other
    ''' constructor performs.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel is called, so
    ''' initialisation sees them.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The parameter is typed as the interface but stored as this class, so the implicit conversion
    ''' succeeds only for an IssueClassificationViewModel or Nothing.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Goes through the IssueClassification setter, so it takes effect only once ItemModel is
    ''' loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.IssueClassification = ID
    End Sub
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored first because the other overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerModelReplyContext(Of IssueClassificationModel)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned and the current model is kept.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext

        ' Call Before Get Item
        If Await Me.LoadLookupsAsync Then Me.LookupsLoaded = True
        BeforeGetItem()

        ReplyContext = Await New IssueClassificationProxy(UseMaster, False).GetIssueClassificationModelAsync(Me.ID)
        If ReplyContext.Success = True Then
            ' A successful call with no model means the ID was not found, so the reply is turned
            ' into a failure with a not-found error.
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New ErrorContext(String.Format("IssueClassification with ID {0} not found", ID), "", "")
                Return ReplyContext.ToServerReplyContext
            End If
            ' The model is assigned before the linked tables and the after-get hook run. Modified
            ' is reset last, so writes made by those steps do not leave the card marked as
            ' changed.
            Me.ItemModel = ReplyContext.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Me.Modified = False
        End If
        Return ReplyContext.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Fetches only when no lookup view model exists yet; otherwise it returns a default reply
        ' without calling the server.
        If Me.LKViewModel Is Nothing Then
            Dim ServerReplyContext As ServerLKModelReplyContext(Of LKIssueClassificationModel)
            Using Proxy As New IssueClassificationProxy(UseMaster, False)

                ServerReplyContext = Await Proxy.IssueClassificationLookupItemAsync(ID)
                If ServerReplyContext.Success Then
                    ' The getters above read this wrapper whenever ItemModel is not loaded.
                    Me.LKViewModel = New LKIssueClassificationViewModel() With {.LKIssueClassificationModel = ServerReplyContext.Model}
                    Await Me.LoadLookupsAsync()
                End If

            End Using
            Return ServerReplyContext
        End If
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ReturnContext As New ServerReplyContext
        ' The process-level hook can veto the whole save before any proxy is opened.
        ReturnContext = Await BeforeUpdateProcessUserCodeAsync()
        If ReturnContext.Success = False Then Return ReturnContext

        Using Proxy As New IssueClassificationProxy(UseMaster, False)

            ' With no pending add, modify or delete nothing is sent, and ReturnContext keeps the
            ' before-process hook's result.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                ReturnContext = Await BeforeUpdateUserCodeAsync()
                ' Each counter is incremented once around the single server update.
                UpdateStages += 1
                ReturnContext = Await Proxy.UpdateIssueClassificationModelAsync(Me.ItemModel)
                UpdateProgress += 1


                If ReturnContext.Success = True Then
                    ReturnContext = Await AfterUpdateUserCodeAsync()
                    If ReturnContext.Success = True Then

                        Modified = False


                        ' The lookup collection is touched only when the console's current display
                        ' container holds an IssueClassification lookup collection. Otherwise
                        ' LKCollection stays Nothing and only the server sync runs.
                        Dim LKCollection As LKIssueClassificationViewModelCollection = Nothing
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKIssueClassificationViewModelCollection Then
                            LKCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If


                        ' UpdateLKDataAsync branches on WasAddedOrModified and WasDeleted, so it
                        ' runs before AcceptAllChanges at the end of this block.
                        Await UpdateLKDataAsync(Proxy, LKCollection)

                        If LKCollection IsNot Nothing Then
                            LKCollection.RefreshLookupList()
                        End If

                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()

                    End If
                End If


            End If

        End Using
        ' The after-process hook runs only when everything before it succeeded, including the case
        ' where nothing was sent.
        If ReturnContext.Success Then
            ReturnContext = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return ReturnContext
    End Function

    ''' <summary>
    ''' On an add or edit, a slim model carrying only the ID, description and Archive is sent to
    ''' UpdateIssueClassificationToSyncAsync, and the matching collection entry is then refreshed.
    ''' On a delete, the entry is removed and DeleteIssueClassificationToSyncAsync is called.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueClassificationProxy As IssueClassificationProxy, LKIssueClassificationViewModelCollection As LKIssueClassificationViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then

            Dim LKIssueClassificationModel = New IssueClassificationModel() With {.IssueClassification = Me.IssueClassification, .IssueClassificationDsc = Me.IssueClassificationDsc}
            LKIssueClassificationModel.Archive = Me.Archive


            Await IssueClassificationProxy.UpdateIssueClassificationToSyncAsync(True, LKIssueClassificationModel)

            If LKIssueClassificationViewModelCollection IsNot Nothing AndAlso LKIssueClassificationViewModelCollection.VMLK IsNot Nothing Then
                ' The lookup row is re-read from the server, so the collection receives the
                ' server's lookup model rather than one built locally.
                Dim ReplyContext As ServerLKModelReplyContext(Of LKIssueClassificationModel) = Await IssueClassificationProxy.IssueClassificationLookupItemAsync(Me.IssueClassification)

                If ReplyContext.Success AndAlso ReplyContext.Model IsNot Nothing Then
                    Dim ReplacementLKModel As LKIssueClassificationModel
                    ReplacementLKModel = ReplyContext.Model

                    ' A new record gets a new entry appended to the collection and made current,
                    ' and the method ends there. An edited record instead has the model of its
                    ' existing entry swapped, matched by ID, and when no entry matches, the
                    ' collection is left as it is.
                    If ItemModel.WasAdded Then
                        If LKIssueClassificationViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim NewLKViewModel = New LKIssueClassificationViewModel() With {.LKIssueClassificationModel = ReplacementLKModel}
                        LKIssueClassificationViewModelCollection.VMLK.Add(NewLKViewModel)
                        Await LKIssueClassificationViewModelCollection.SetCurrentLKViewModelAsync(NewLKViewModel)
                        Exit Function
                    End If

                    If LKIssueClassificationViewModelCollection IsNot Nothing AndAlso LKIssueClassificationViewModelCollection.VMLK IsNot Nothing Then
                        Dim replacementVMLK = LKIssueClassificationViewModelCollection.VMLK.Where(Function(vmlk) vmlk.ID = Me.IssueClassification).FirstOrDefault
                        If replacementVMLK IsNot Nothing Then
                            replacementVMLK.LKIssueClassificationModel = ReplacementLKModel
                        End If

                    End If
                End If
            End If
            Exit Function
        End If

        If ItemModel.WasDeleted Then
            Dim DeletedLKViewModel As LKIssueClassificationViewModel = Nothing
            If LKIssueClassificationViewModelCollection IsNot Nothing Then
                ' The entry is found by ID. After it is removed, an empty filtered list clears the
                ' current entry; otherwise the selection is reset to index -1.
                DeletedLKViewModel = LKIssueClassificationViewModelCollection.VMLK.Where(Function(vmlk) vmlk.ID = Me.IssueClassification).FirstOrDefault
                Dim DeletedLKModel As LKIssueClassificationModel = If(DeletedLKViewModel Is Nothing, Nothing, DeletedLKViewModel.LKIssueClassificationModel)
                LKIssueClassificationViewModelCollection.VMLK.Remove(DeletedLKViewModel)
                If LKIssueClassificationViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKIssueClassificationViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKIssueClassificationViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The delete is sent to sync whether or not a collection was supplied.
            Await IssueClassificationProxy.DeleteIssueClassificationToSyncAsync(True, Me.IssueClassification)

        End If

    End Function

    ''' <summary>
    ''' Performs the same server-side sync as the overload above, but leaves every lookup collection
    ''' alone.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueClassificationProxy As IssueClassificationProxy) As Task
        If ItemModel.WasAddedOrModified Then

            Dim LKIssueClassificationModel = New IssueClassificationModel() With {.IssueClassification = Me.IssueClassification, .IssueClassificationDsc = Me.IssueClassificationDsc}
            LKIssueClassificationModel.Archive = Me.Archive

            Await IssueClassificationProxy.UpdateIssueClassificationToSyncAsync(True, LKIssueClassificationModel)
            Exit Function
        End If
        If ItemModel.WasDeleted Then
            Await IssueClassificationProxy.DeleteIssueClassificationToSyncAsync(True, Me.IssueClassification)
        End If
    End Function

    ''' <summary>
    ''' There are no lookups to load, so LookupsLoaded is flagged and True is returned, which also
    ''' makes GetItemAsync set LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function


End Class
