' Presents one translation record as a record card. Each stored field has a value property plus
' label, visibility and tooltip properties, and these consult user-defined overrides before
' falling back to XperiosLanguage text. Field values come from the loaded ItemModel when present,
' otherwise from the LKTranslationViewModel lookup, and edits go only into ItemModel. GetItemAsync
' fetches the model through TranslationProxy and fills the child
' TranslationLanguageViewModelCollection when bit 1 of the dependants mask is set. SaveDataAsync
' wraps the proxy update in before and after user-code hooks, then UpdateLKDataAsync pushes the
' change to the sync calls and patches the console's lookup list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class TranslationViewModel
    Inherits RecordCardBaseViewModel(Of TranslationModel)

#Region "Properties"

#Region "Data Properties"

    ''' <summary>
    ''' Getter precedence is design-mode placeholder, then the loaded ItemModel, then the lookup
    ''' view model, else Nothing; a card holding only a lookup therefore shows values, but its
    ''' setter drops edits.
    ''' </summary>
    <VSEditor("tblTranslation", "Source", MaxLength:=1)>
    Public Property Source As String
        Get
            If BootStrapper.IsDesignMode Then
                Return "(Source Value)"
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.Source
            End If

            If LKTranslationViewModel IsNot Nothing Then
                Return LKTranslationViewModel.GetValue(Of String)("Source")
            End If

            Return Nothing
        End Get
        Set(Value As String)
            ' Nothing is ignored rather than stored, so binding code cannot set the field to
            ' Nothing; an empty string still goes through.
            If Value Is Nothing Then Exit Property

            ' Without a loaded ItemModel there is nothing to write into; values read from the
            ' lookup view model cannot be edited here.
            If ItemModel Is Nothing Then Exit Property

            ' The old value is captured before ChangePropertyValue runs so that PropertyModified
            ' receives the pre-edit text.
            Dim OldValue As String
            OldValue = ItemModel.Source

            ' PropertyChanged is raised only when ChangePropertyValue returns True, but
            ' PropertyModified on the next line is called for every non-Nothing assignment,
            ' including one that repeats the current value.
            If ChangePropertyValue(ItemModel.Source, Value, "Source") Then RaisePropertyChanged(NameOf(Source))
            PropertyModified(NameOf(Source), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Source_Label As String
        Get
            Dim strFieldLabelDsc As String
            strFieldLabelDsc = ""

            ' A label supplied by UserGetLabelDsc wins; when it returns False, the XperiosLanguage
            ' string keyed "Source" is used, with "Source" as default text.
            If UserGetLabelDsc("Source", strFieldLabelDsc) = False Then
                strFieldLabelDsc = XperiosLanguage.GetLanguageString("Source", "Source")
            End If

            Return strFieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property Source_Visible As Boolean
        Get

            ' User code decides first, and only Notspecified falls through to the view-mode rule.
            ' For example, in ShowData mode with Source Nothing or "", the field is hidden,
            ' because VB compares Nothing equal to ""; in any other mode it is shown.
            Select Case UserCodeCheckVisibility("Source")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ShowData
                            If Source = "" Then Return False Else Return True
                        Case Else
                            Return True

                    End Select

            End Select

            ' Reached only for a visibility value other than the three handled ones; such a field
            ' is hidden.
            Return False

        End Get
    End Property

    Public ReadOnly Property Source_ToolTip As String
        Get
            Dim strTooltip As String
            ' An empty or Nothing user tooltip falls back to the language string "Source_ToolTip",
            ' defaulting to "Enter Source".
            strTooltip = UserDefinedToolTip("Source")
            If strTooltip = "" Then strTooltip = XperiosLanguage.GetLanguageString("Source_ToolTip", "Enter Source")
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Translation is the record's Guid key: SetRecordID writes it, and the lookup fallback reads
    ''' it from the lookup's "ID" value rather than a "Translation" value.
    ''' </summary>
    <VSEditor("tblTranslation", "Translation")>
    Public Property Translation As System.Guid
        Get
            If BootStrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.Translation
            End If

            If LKTranslationViewModel IsNot Nothing Then
                Return LKTranslationViewModel.GetValue(Of System.Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(Value As System.Guid)
            ' Guid is a value type, so unlike the string setters there is no Nothing check; the
            ' only guard is a missing ItemModel.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Guid
            OldValue = ItemModel.Translation

            If ChangePropertyValue(ItemModel.Translation, Value, "Translation") Then RaisePropertyChanged(NameOf(Translation))
            PropertyModified(NameOf(Translation), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Translation_Label As String
        Get
            Dim strFieldLabelDsc As String
            strFieldLabelDsc = ""

            If UserGetLabelDsc("Translation", strFieldLabelDsc) = False Then
                strFieldLabelDsc = XperiosLanguage.GetLanguageString("Translation", "Translation")
            End If

            Return strFieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property Translation_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Translation")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Unlike the string fields, the key has no ShowData empty test, so it is
                    ' visible whenever user code leaves visibility unspecified.
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Translation_ToolTip As String
        Get
            Dim strTooltip As String
            strTooltip = UserDefinedToolTip("Translation")
            If strTooltip = "" Then strTooltip = XperiosLanguage.GetLanguageString("Translation_ToolTip", "Enter Translation")
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Same read and write rules as Source: design placeholder, ItemModel, then the lookup's
    ''' "TranslationDsc" value; Nothing and a missing ItemModel are ignored on write.
    ''' </summary>
    <VSEditor("tblTranslation", "TranslationDsc", MaxLength:=2000)>
    Public Property TranslationDsc As String
        Get
            If BootStrapper.IsDesignMode Then
                Return "(TranslationDsc Value)"
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.TranslationDsc
            End If

            If LKTranslationViewModel IsNot Nothing Then
                Return LKTranslationViewModel.GetValue(Of String)("TranslationDsc")
            End If

            Return Nothing
        End Get
        Set(Value As String)
            If Value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String
            OldValue = ItemModel.TranslationDsc

            If ChangePropertyValue(ItemModel.TranslationDsc, Value, "TranslationDsc") Then RaisePropertyChanged(NameOf(TranslationDsc))
            PropertyModified(NameOf(TranslationDsc), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TranslationDsc_Label As String
        Get
            Dim strFieldLabelDsc As String
            strFieldLabelDsc = ""

            If UserGetLabelDsc("TranslationDsc", strFieldLabelDsc) = False Then
                ' Default label text is "Translation", the same default the Translation key field
                ' uses, so both captions match unless a user label or language string differs.
                strFieldLabelDsc = XperiosLanguage.GetLanguageString("TranslationDsc", "Translation")
            End If

            Return strFieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property TranslationDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TranslationDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ShowData
                            ' In ShowData mode an empty or Nothing description hides the field; in
                            ' other modes it is always shown when user code is silent.
                            If TranslationDsc = "" Then Return False Else Return True
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property TranslationDsc_ToolTip As String
        Get
            Dim strTooltip As String
            strTooltip = UserDefinedToolTip("TranslationDsc")
            If strTooltip = "" Then strTooltip = XperiosLanguage.GetLanguageString("TranslationDsc_ToolTip", "Enter Translation")
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Source, reading the lookup's "TranslationKey" value when no ItemModel is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblTranslation", "TranslationKey", MaxLength:=255)>
    Public Property TranslationKey As String
        Get
            If BootStrapper.IsDesignMode Then
                Return "(TranslationKey Value)"
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.TranslationKey
            End If

            If LKTranslationViewModel IsNot Nothing Then
                Return LKTranslationViewModel.GetValue(Of String)("TranslationKey")
            End If

            Return Nothing
        End Get
        Set(Value As String)
            If Value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String
            OldValue = ItemModel.TranslationKey

            If ChangePropertyValue(ItemModel.TranslationKey, Value, "TranslationKey") Then RaisePropertyChanged(NameOf(TranslationKey))
            PropertyModified(NameOf(TranslationKey), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TranslationKey_Label As String
        Get
            Dim strFieldLabelDsc As String
            strFieldLabelDsc = ""

            If UserGetLabelDsc("TranslationKey", strFieldLabelDsc) = False Then
                strFieldLabelDsc = XperiosLanguage.GetLanguageString("TranslationKey", "Translation Key")
            End If

            Return strFieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property TranslationKey_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TranslationKey")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ShowData
                            ' Hidden in ShowData mode when the key text is empty or Nothing.
                            If TranslationKey = "" Then Return False Else Return True
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property TranslationKey_ToolTip As String
        Get
            Dim strTooltip As String
            strTooltip = UserDefinedToolTip("TranslationKey")
            If strTooltip = "" Then strTooltip = XperiosLanguage.GetLanguageString("TranslationKey_ToolTip", "Enter Translation Key")
            Return strTooltip
        End Get
    End Property

#End Region

#Region "Reference Properties"

    ''' <summary>
    ''' Abbreviation order is the GetAbbrv result, then, if that is empty, the lookup view model's
    ''' AbbrvDsc, or CoreFunctions.GetAbbreviation applied to DisplayName when there is no lookup.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get

            If BootStrapper.IsDesignMode Then
                Return "AB"
            End If

            Dim strAbbrv As String
            strAbbrv = GetAbbrv()

            If strAbbrv = "" Then
                If Me.LKViewModel Is Nothing Then
                    strAbbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    strAbbrv = Me.LKViewModel.AbbrvDsc
                End If
            End If

            Return strAbbrv

        End Get
    End Property

    ''' <summary>
    ''' Resolution order is GetDisplayName, then the lookup's DisplayName, then Source. For example,
    ''' with no override and no lookup, Source "Save" gives "Save"; an added record with Source
    ''' Nothing gives "Adding New Record", and an existing one gives "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String
            strDisplayName = GetDisplayName()

            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    strDisplayName = If(Me.Source Is Nothing, "", Me.Source)

                    If strDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded = True Then strDisplayName = "Adding New Record"
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If

            Return strDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Child list of language rows for this translation, created in DefineDependantViewModels and
    ''' emptied or refreshed by the loading, clearing and adding methods below.
    ''' </summary>
    Public Property TranslationLanguageViewModelCollection As TranslationLanguageViewModelCollection
    Public Property CurrentTranslationLanguageViewModel As TranslationLanguageViewModel
        Get
            ' Reads and writes go straight to the collection's CurrentListViewModel, so this
            ' throws NullReferenceException if DefineDependantViewModels has not yet created the
            ' collection.
            Return Me.TranslationLanguageViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TranslationLanguageViewModel)
            ' An empty property name is passed to ChangePropertyValue; the change event is raised
            ' here under this property's own name instead.
            If ChangePropertyValue(Me.TranslationLanguageViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged(NameOf(CurrentTranslationLanguageViewModel))
        End Set
    End Property

    ''' <summary>
    ''' Returns the same object as LKViewModel under the translation-specific type that the field
    ''' getters call GetValue on.
    ''' </summary>
    Public ReadOnly Property LKTranslationViewModel As LKTranslationViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel As TranslationViewModel

#End Region

#End Region

#Region "Methods"

#Region "Instancing"

    ''' <summary>
    ''' Only runs the base constructor; root, parent and InitialiseViewModel are left to the caller
    ''' or the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' Root, parent and ComplexViewModel are assigned before InitialiseViewModel, so they are
        ' already set when it runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' This card owns the child collection: SetLookupValues and ClearDependencyLists empty it,
        ' while AddTranslationLanguage and LoadLinkedTablesAsync refresh it.
        Me.TranslationLanguageViewModelCollection = New TranslationLanguageViewModelCollection(RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' There are no lookup values to set for this record, so the only work is emptying the language
    ''' collection, and the result is always True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim bOK As Boolean = True

        Me.TranslationLanguageViewModelCollection.ClearCollection(True)

        Return bOK
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        Me.TranslationLanguageViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' Requires a loaded ItemModel. The row is added to the model first, so it is part of what
    ''' SaveDataAsync sends, and then wrapped in a view model bound to the collection. Modified is
    ''' set because a new child is an unsaved edit, and the collection is refreshed with the
    ''' NewRecord option.
    ''' </summary>
    Function AddTranslationLanguage() As TranslationLanguageViewModel
        Dim TranslationLanguageModel As TranslationLanguageModel = Me.ItemModel.AddTranslationLanguage()
        Dim TranslationLanguageViewModel As TranslationLanguageViewModel = New TranslationLanguageViewModel(Me.TranslationLanguageViewModelCollection, True, TranslationLanguageModel, Nothing, False)
        Me.Modified = True
        Me.TranslationLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NewRecord)
        Return TranslationLanguageViewModel
    End Function

    Public Overrides Sub SetRecordID(ID As System.Guid)
        ' Goes through the Translation setter, so it is ignored without an ItemModel and otherwise
        ' reports the change through PropertyModified.
        Translation = ID
    End Sub

#End Region

#Region "Loading"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload reads it for the fetch.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Dim TranslationModelReplyContext As New ServerModelReplyContext(Of TranslationModel)

        ' Kept on the instance so that LoadLinkedTablesAsync can test it after the fetch.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no reload is needed, an empty reply is returned and ItemModel stays as it was.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        ' LoadLookupsAsync in this class always returns True, so LookupsLoaded is set here before
        ' the fetch.
        Me.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        TranslationModelReplyContext = Await New TranslationProxy(UseMaster).GetTranslationModelAsync(ID, Me.IncludeDependantsMask)

        If TranslationModelReplyContext.Success Then
            ' A successful call that returned no model is turned into a failure with a not-found
            ' error, so callers never see success with an unassigned ItemModel.
            If TranslationModelReplyContext.Model Is Nothing Then
                TranslationModelReplyContext.ResultInformation = ""
                TranslationModelReplyContext.Success = False
                TranslationModelReplyContext.ErrorContext = New ErrorContext($"Translation with ID {ID} not found")
                Return TranslationModelReplyContext.ToServerReplyContext()
            End If

            ItemModel = TranslationModelReplyContext.Model

            ' Linked tables load only after ItemModel is assigned, because LoadLinkedTablesAsync
            ' reads ItemModel.TranslationLanguageModels.
            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            ' Cleared last so the freshly loaded record starts unmodified after the linked tables
            ' and AfterGetItemAsync have run.
            Modified = False

        End If

        ' On a failed proxy call, the reply is passed through unchanged and ItemModel keeps its
        ' previous value.
        Return TranslationModelReplyContext.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        Dim LKTranslationModelReplyContext As ServerLKModelReplyContext(Of LKTranslationModel)

        ' The lookup is fetched only once; when LKViewModel already exists, an empty reply is
        ' returned without a server call.
        If Me.LKViewModel Is Nothing Then
            Using TranslationProxy = New TranslationProxy(UseMaster)
                LKTranslationModelReplyContext = Await TranslationProxy.TranslationLookupItemAsync(ID)
                If LKTranslationModelReplyContext.Success Then
                    ' LKViewModel is set only on success; on failure the proxy's reply is still
                    ' returned so the caller sees the error.
                    Me.LKViewModel = New LKTranslationViewModel() With {.LKTranslationModel = LKTranslationModelReplyContext.Model}
                    Await LoadLookupsAsync()
                End If
                Return LKTranslationModelReplyContext
            End Using
        Else
            Return New ServerReplyContext()
        End If

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bit 1 of IncludeDependantsMask selects the language rows. For example, a mask of 1 or 3
        ' loads them, while 0 or 2 leaves the collection as it was.
        If Me.IncludeDependantsMask And 1 Then
            Await Me.TranslationLanguageViewModelCollection.LoadDependantListAsync(ItemModel.TranslationLanguageModels)
            Me.TranslationLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)
        End If

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

#End Region

#Region "Updating"

    ''' <summary>
    ''' Order is the BeforeUpdateProcessUserCodeAsync gate, the proxy update if the model has a
    ''' pending add, change or delete, AfterUpdateUserCodeAsync, the lookup sync, AcceptAllChanges,
    ''' and finally AfterUpdateProcessUserCodeAsync if every step so far succeeded.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim UpdateReplyContext As ServerReplyContext

        UpdateReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If UpdateReplyContext.Success Then

            Using TranslationProxy As New TranslationProxy(UseMaster)

                ' An unchanged model skips the server call entirely, so the before-process reply
                ' alone decides whether the after-process hook runs.
                If ItemModel.IsAddedOrModifiedOrDeleted = True Then

                    UpdateReplyContext = Await BeforeUpdateUserCodeAsync()

                    ' The stage and progress counters each step by one around the single proxy
                    ' call, so this card contributes one stage and one completed step.
                    UpdateStages += 1

                    ' The proxy reply replaces the BeforeUpdateUserCodeAsync reply, so only the
                    ' server result gates the after-update hook.
                    UpdateReplyContext = Await TranslationProxy.UpdateTranslationModelAsync(ItemModel)

                    UpdateProgress += 1

                    If UpdateReplyContext.Success Then

                        UpdateReplyContext = Await AfterUpdateUserCodeAsync()

                        If UpdateReplyContext.Success Then

                            Me.Modified = False

                            Dim LKTranslationViewModelCollection As LKTranslationViewModelCollection = Nothing
                            ' The console's lookup list is used only when it is an
                            ' LKTranslationViewModelCollection; otherwise Nothing is passed, and
                            ' UpdateLKDataAsync still syncs but leaves lookup lists alone.
                            If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKTranslationViewModelCollection Then LKTranslationViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                            Await UpdateLKDataAsync(TranslationProxy, LKTranslationViewModelCollection)

                            If LKTranslationViewModelCollection IsNot Nothing Then
                                LKTranslationViewModelCollection.RefreshLookupList()
                            End If

                            ' Raised after the lookup sync so that bindings on LKViewModel read it
                            ' again.
                            RaisePropertyChanged(NameOf(LKViewModel))

                            ' Comes after UpdateLKDataAsync, which branches on the item's
                            ' WasAdded, WasAddedOrModified and WasDeleted flags.
                            Me.ItemModel.AcceptAllChanges()

                        End If

                    End If

                End If

            End Using

        End If

        ' Also reached when the save was skipped for an unchanged model, provided the
        ' before-process hook succeeded.
        If UpdateReplyContext.Success Then
            UpdateReplyContext = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return UpdateReplyContext

    End Function

    Public Async Function UpdateLKDataAsync(TranslationProxy As TranslationProxy, LKTranslationViewModelCollection As LKTranslationViewModelCollection) As Task

        ' Sends the saved record to the sync calls and mirrors the change in the given lookup
        ' collection, which may be Nothing.
        If ItemModel.WasAddedOrModified = True Then

            ' A fresh TranslationModel carrying only the four fields and Archive is sent, so child
            ' language rows are not part of the sync call.
            Dim TranslationModel As TranslationModel = New TranslationModel With
                {
                    .Translation = Me.Translation,
                    .Source = Me.Source,
                    .TranslationKey = Me.TranslationKey,
                    .TranslationDsc = Me.TranslationDsc
                }

            TranslationModel.Archive = Me.Archive

            Await TranslationProxy.UpdateTranslationToSyncAsync(True, TranslationModel)

            If LKTranslationViewModelCollection IsNot Nothing Then

                ' The lookup row is read back from the server by key, so the list shows what was
                ' stored rather than the local edit.
                Dim TranslationModelReplyContext As ServerLKModelReplyContext(Of LKTranslationModel) = Await TranslationProxy.TranslationLookupItemAsync(Me.Translation)

                If TranslationModelReplyContext.Success = True AndAlso TranslationModelReplyContext.Model IsNot Nothing Then

                    Dim vLKModel As LKTranslationModel = TranslationModelReplyContext.Model

                    ' For example, a new record appends a lookup view model to VMLK and makes it
                    ' current, while an edited one replaces the LKTranslationModel of the entry
                    ' whose ID equals the key; nothing happens if no entry matches.
                    If ItemModel.WasAdded Then

                        If LKTranslationViewModelCollection.VMLK Is Nothing = False Then

                            Dim NewLKTranslationViewModel As LKTranslationViewModel = New LKTranslationViewModel With {.LKTranslationModel = vLKModel}

                            LKTranslationViewModelCollection.VMLK.Add(NewLKTranslationViewModel)

                            Await LKTranslationViewModelCollection.SetCurrentLKViewModelAsync(NewLKTranslationViewModel)

                        End If

                    Else

                        If LKTranslationViewModelCollection IsNot Nothing AndAlso LKTranslationViewModelCollection.VMLK Is Nothing = False Then
                            Dim UpdateLKTranslationViewModel As LKTranslationViewModel = LKTranslationViewModelCollection.VMLK.Where(Function(lk) lk.ID = vLKModel.Translation).FirstOrDefault
                            If UpdateLKTranslationViewModel IsNot Nothing Then
                                UpdateLKTranslationViewModel.LKTranslationModel = vLKModel
                            End If
                        End If
                    End If

                End If

            End If

        Else If ItemModel.WasDeleted = True Then

            Dim DeleteLKTranslationViewModel As LKTranslationViewModel = Nothing

            ' The lookup entry is removed before the delete is synced; if VMFilteredLK is then
            ' empty the current lookup is cleared, otherwise the selection is reset with -1.
            If LKTranslationViewModelCollection IsNot Nothing Then

                DeleteLKTranslationViewModel = LKTranslationViewModelCollection.VMLK.Where(Function(lk) lk.ID = Me.Translation).FirstOrDefault

                If DeleteLKTranslationViewModel IsNot Nothing Then
                    Dim LKTranslationModel As LKTranslationModel = DeleteLKTranslationViewModel.LKTranslationModel
                End If

                LKTranslationViewModelCollection.VMLK.Remove(DeleteLKTranslationViewModel)

                If LKTranslationViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKTranslationViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else

                    Await LKTranslationViewModelCollection.SetSelectedAsync(-1)

                End If

            End If

            ' The delete sync runs whether or not a lookup collection was supplied.
            Await TranslationProxy.DeleteTranslationToSyncAsync(True, Me.Translation)

        End If

    End Function

    ' Use when you are not using Lookups ...

    Public Async Function UpdateLKDataAsync(TranslationProxy As TranslationProxy) As Task

        ' Same add, change and delete sync as the other overload, for callers with no lookup list
        ' to keep in step; it must run before AcceptAllChanges for the same reason.
        If ItemModel.WasAddedOrModified = True Then

            Dim TranslationModel As TranslationModel = New TranslationModel With
                {
                    .Translation = Me.Translation,
                    .Source = Me.Source,
                    .TranslationKey = Me.TranslationKey,
                    .TranslationDsc = Me.TranslationDsc
                }

            TranslationModel.Archive = Me.Archive

            Await TranslationProxy.UpdateTranslationToSyncAsync(True, TranslationModel)

        Else If ItemModel.WasDeleted = True Then

            Await TranslationProxy.DeleteTranslationToSyncAsync(True, Me.Translation)

        End If

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Translation has no lookups of its own, so this only marks them loaded and reports True,
        ' which GetItemAsync stores in LookupsLoaded.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

#End Region

End Class
