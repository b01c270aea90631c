' Wraps one ActivityRateLanguage record as a bindable item inside an
' ActivityRateLanguageViewModelCollection. The record links an activity rate Guid and a language
' Guid to a description string. Each field property reads from the loaded ItemModel, or from the
' lookup view model when no model is loaded. Each setter writes into the model, marks the item and
' its attached parent collection as modified, and raises change notifications. Label, visibility
' and tooltip companions let user code override text and display before falling back to language
' strings. GetItemAsync loads the record through ActivityRateLanguageProxy, loading language
' lookups first when the item has no parent collection; SaveDataAsync runs user-code hooks around
' the proxy update and then pushes the change to the sync store.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityRateLanguageViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_Language_LanguageLK As LKLanguageViewModel

    ''' <summary>
    ''' Returns Nothing when the item was built without a parent collection; DirectCast throws if
    ''' ParentListCollection holds a different collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ActivityRateLanguageViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ActivityRateLanguageViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Access to Database Model Version of the record
    ''' </summary>
    Public Overloads Property ItemModel As ActivityRateLanguageModel
        Get
            ' Typed view over ItemModelBase; DirectCast passes Nothing through but throws
            ' InvalidCastException if the base holds a model of another type.
            Return DirectCast(ItemModelBase, ActivityRateLanguageModel)
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property
    <VSEditor("tblActivityRateLanguage", "ActivityRate")>
    Public Property ActivityRate As Guid
        Get
            ' Design mode returns a fixed Guid so designers can render without data. When neither
            ' the model nor the lookup view model is present, the getter falls off the end and
            ' returns Guid's default value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRate
            ElseIf LKActivityRateLanguageViewModel IsNot Nothing Then
                ' With no record loaded, the value comes from the lookup view model's stored
                ' column, so an item built from a lookup row can still show its key fields.
                Return LKActivityRateLanguageViewModel.GetValue(Of Guid)("ActivityRate")
            End If
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ActivityRate
                With ItemModel
                    ' ChangePropertyValue decides whether notifications fire; the extra
                    ' ActivityRate_ActivityRateLK notification lets bindings on the related lookup
                    ' property refresh too.
                    If ChangePropertyValue(.ActivityRate, Value, "ActivityRate") Then
                        'Update related dependencies.
                        RaisePropertyChanged("ActivityRate")
                        RaisePropertyChanged("ActivityRate_ActivityRateLK") 'Raises binding in the ViewModel property so updates.
                    End If
                    ' These steps run whether or not ChangePropertyValue reported a change.
                    ' Assigning the same value still marks the model, the item and an attached
                    ' parent collection as modified, and records a PropertyModified entry with the
                    ' old value.
                    .MarkAsModified()
                    ' Only attached items push the dirty flag up to the collection; a detached
                    ' item still uses ParentCollection for lookups and the root view model.
                    If Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Modified = True
                    'Raise a property changed event that can be used in a post save update procedure (for reports etc).
                    PropertyModified("ActivityRate", oldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label and returns True when user code supplies a label;
            ' otherwise the language string keyed ActivityRate is used, with Activity Rate as the
            ' fallback text.
            If UserGetLabelDsc("ActivityRate", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ActivityRate","Activity Rate")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Hide and Show from user code win outright. Notspecified falls back to the default,
            ' which always shows this key field. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("ActivityRate")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            ' User code supplies a tooltip first; because VB's = treats Nothing as equal to an
            ' empty string, a Nothing result also falls back to the language string.
            Dim ToolTipText As String = UserDefinedToolTip("ActivityRate")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip","Enter Activity Rate")
            End If
            Return ToolTipText
        End Get
    End Property
    <VSEditor("tblActivityRateLanguage", "ActivityRateDsc", MaxLength:=500)>
    Public Property ActivityRateDsc As String
        Get
            ' Design mode shows a placeholder string; with neither model nor lookup view model the
            ' getter returns Nothing.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateDsc
            ElseIf LKActivityRateLanguageViewModel IsNot Nothing Then
                Return LKActivityRateLanguageViewModel.GetValue(Of String)("ActivityRateDsc")
            End If
        End Get
        Set(Value As String)
            ' Unlike the Guid setters, a Nothing value is ignored entirely: the model is not
            ' changed and nothing is marked modified.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityRateDsc
                With ItemModel
                    If ChangePropertyValue(.ActivityRateDsc, Value, "ActivityRateDsc") Then
                        'Update related dependencies.
                        RaisePropertyChanged("ActivityRateDsc")
                    End If
                    .MarkAsModified()
                    If Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Modified = True
                    'Raise a property changed event that can be used in a post save update procedure (for reports etc).
                    PropertyModified("ActivityRateDsc", oldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ActivityRateDsc", Label) = False Then
                ' The fallback text is Activity Rate, the same as the ActivityRate label, unless
                ' the language string keyed ActivityRateDsc says otherwise.
                Label = XperiosLanguage.GetLanguageString("ActivityRateDsc","Activity Rate")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            ' In View mode an empty description hides the field, and since VB's = treats Nothing
            ' as equal to "", a Nothing description hides it too. For example, ViewMode=View with
            ' ActivityRateDsc="" gives False, while the same value in any other mode gives True.
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    'if its in view mode hide empty field values.
                    If OutputViewMode = ViewModeEnum.View Then
                        If ActivityRateDsc = "" Then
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

    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ActivityRateDsc")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ActivityRateDsc_ToolTip","Enter Activity Rate")
            End If
            Return ToolTipText
        End Get
    End Property
    <VSEditor("tblActivityRateLanguage", "ActivityRateLanguage")>
    Public Property ActivityRateLanguage As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateLanguage
            ElseIf LKActivityRateLanguageViewModel IsNot Nothing Then
                ' The lookup view model exposes this record's own key under the column name ID,
                ' not ActivityRateLanguage, so an item created from a lookup row still knows which
                ' record to load.
                Return LKActivityRateLanguageViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ActivityRateLanguage
                With ItemModel
                    If ChangePropertyValue(.ActivityRateLanguage, Value, "ActivityRateLanguage") Then
                        'Update related dependencies.
                        RaisePropertyChanged("ActivityRateLanguage")
                    End If
                    .MarkAsModified()
                    If Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Modified = True
                    'Raise a property changed event that can be used in a post save update procedure (for reports etc).
                    PropertyModified("ActivityRateLanguage", oldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRateLanguage_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ActivityRateLanguage", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ActivityRateLanguage","Activity Rate Language")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ActivityRateLanguage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateLanguage")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRateLanguage_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ActivityRateLanguage")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ActivityRateLanguage_ToolTip","Enter Activity Rate Language")
            End If
            Return ToolTipText
        End Get
    End Property
    <VSEditor("tblActivityRateLanguage", "Language")>
    Public Property Language As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Language
            ElseIf LKActivityRateLanguageViewModel IsNot Nothing Then
                Return LKActivityRateLanguageViewModel.GetValue(Of Guid)("Language")
            End If
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Language
                With ItemModel
                    If ChangePropertyValue(.Language, Value, "Language") Then
                        'Update related dependencies.
                        RaisePropertyChanged("Language")
                        ' Raising Language_LanguageLK lets bindings on the language lookup
                        ' property refresh after the key changes.
                        RaisePropertyChanged("Language_LanguageLK") 'Raises binding in the ViewModel property so updates.
                    End If
                    .MarkAsModified()
                    If Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Modified = True
                    'Raise a property changed event that can be used in a post save update procedure (for reports etc).
                    PropertyModified("Language", oldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property Language_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Language", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Language","Language")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Language_Visible As Boolean
        Get
            ' Notspecified always shows the language key, even in View mode.
            Select Case UserCodeCheckVisibility("Language")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Language_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("Language")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("Language_ToolTip","Enter Language")
            End If
            Return ToolTipText
        End Get
    End Property
    ''' <summary>
    ''' Typed view of the base LKViewModel. It is Nothing when no lookup view model was passed in or
    ''' created, and the field getters then return defaults.
    ''' </summary>
    Public ReadOnly Property LKActivityRateLanguageViewModel As LKActivityRateLanguageViewModel
        Get
            Return DirectCast(LKViewModel, LKActivityRateLanguageViewModel)
        End Get
    End Property
    ''' <summary>
    ''' A detached item with no parent collection has no root; otherwise the root is whatever the
    ''' collection reports.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
#Region "ModelTrackedClassInterface"
#End Region
    ''' <summary>
    ''' Attach requires a non-null ParentCollection, because adding to VmList dereferences it; the
    ''' null-conditional only protects the ParentViewModel read. All fields are assigned before
    ''' InitialiseViewModel runs, so the base initialisation sees the final state.
    ''' </summary>
    Public Sub New(ParentCollection As ActivityRateLanguageViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attached items add themselves to the collection's VmList as part of construction.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ActivityRateLanguages"
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Supplies a blank lookup view model with an empty lookup model, giving the field getters
        ' a non-null source when no lookup row was passed in.
        Dim lkVM As LKActivityRateLanguageViewModel = New LKActivityRateLanguageViewModel()
        lkVM.LKActivityRateLanguageModel = New LKActivityRateLanguageModel()
        LKViewModel = lkVM
    End Sub

    Private m_LanguageLK As List(Of LKLanguageViewModel)
    Public Property LanguageLK As List(Of LKLanguageViewModel)
        Get
            ' When the item belongs to a collection, the collection's shared language list is
            ' returned and the local field is ignored. The setter always writes the local field,
            ' so a value set here is only read back on an item without a parent collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LanguageLK
            Else
                Return m_LanguageLK
            End If
        End Get
        Set(value As List(Of LKLanguageViewModel))
            ' On a change the Language notification is raised, so bindings that depend on the
            ' language key refresh.
            If ChangePropertyValue(m_LanguageLK, value, "") Then
                RaisePropertyChanged("Language")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get
            ' A list from GetAvailableLK takes priority. Otherwise the full LanguageLK list is
            ' passed through FilterLookup for the Language field, and Nothing is returned when no
            ' list is loaded yet.
            Dim ALK = GetAvailableLK(Of LKLanguageViewModel)()
            If ALK IsNot Nothing Then
                Return ALK.ToList
            ElseIf LanguageLK IsNot Nothing Then
                Return FilterLookup("Language", LanguageLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Access to master database table value.
    ''' </summary>
    <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)>
    Public ReadOnly Property Language_LanguageDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LanguageDsc Value)"
            ' Resolves through Language_LanguageLK and returns Nothing when no language entry is
            ' resolved.
            Dim THISLK As LKLanguageViewModel = Language_LanguageLK
            Return If(THISLK Is Nothing, Nothing, THISLK.LanguageDsc)
        End Get
    End Property

    Public ReadOnly Property Language_LanguageDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Language_LanguageDsc", Label) = False Then
                ' The user override key is Language_LanguageDsc but the language-string key is
                ' LanguageDsc, so overriding one does not change the other.
                Label = XperiosLanguage.GetLanguageString("LanguageDsc","Language")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Language_LanguageDsc_Visible As Boolean
        Get
            ' Same rule as the description field: in View mode a "" or Nothing LanguageDsc hides
            ' it; otherwise it shows.
            Select Case UserCodeCheckVisibility("Language_LanguageDsc")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    'if its in view mode hide empty field values.
                    If OutputViewMode = ViewModeEnum.View Then
                        If Language_LanguageDsc = "" Then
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

    ''' <summary>
    ''' Access to master database table value.
    ''' </summary>
    <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)>
    Public ReadOnly Property Language_LanguageCode As String
        Get
            ' Design mode shows a placeholder; otherwise the code comes from the resolved language
            ' entry, or Nothing when there is none.
            If Bootstrapper.IsDesignMode Then Return "(LanguageCode Value)"
            Dim THISLK As LKLanguageViewModel = Language_LanguageLK
            Return If(THISLK Is Nothing, Nothing, THISLK.LanguageCode)
        End Get
    End Property

    Public ReadOnly Property Language_LanguageCode_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Language_LanguageCode", Label) = False Then
                ' The user override key is Language_LanguageCode while the language-string key is
                ' LanguageCode, with Language Code as the final fallback.
                Label = XperiosLanguage.GetLanguageString("LanguageCode","Language Code")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Language_LanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_LanguageCode")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    'if its in view mode hide empty field values.
                    If OutputViewMode = ViewModeEnum.View Then
                        If Language_LanguageCode = "" Then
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

    Public ReadOnly Property Language_Archive_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Language_Archive", Label) = False Then
                ' The user override key is Language_Archive, while the language-string key is
                ' Archive.
                Label = XperiosLanguage.GetLanguageString("Archive","Archive")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Language_Archive_Visible As Boolean
        Get
            ' Notspecified always shows the Archive column, even in View mode.
            Select Case UserCodeCheckVisibility("Language_Archive")
                'User Defined Logic for visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visiblity
                    Dim OutputViewMode As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty reply without touching the server when a model is already loaded. Otherwise
    ''' it loads by the key read from the lookup view model, with no dependants requested.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync(0)
    End Function
    ''' <summary>
    ''' Load the ActivityRateLanguage record with ID = ActivityRateLanguage
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' Delegates using the current ActivityRateLanguage value as the ID; with no model loaded,
        ' that key comes from the lookup view model's ID column.
        Return Await GetItemAsync(ActivityRateLanguage, IncludeDependantsMask)
    End Function
    ''' <summary>
    '''     Load the ActivityRateLanguage record with the associated ID - passed by parameter
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' The dependants mask is stored on the instance rather than passed to the proxy.
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim currentrep = Await UpdateRequiredAsync()
        ' When UpdateRequiredAsync reports no update is needed, a fresh reply is returned, and
        ' nothing is loaded and no hooks run.
        If currentrep = False Then Return New ServerReplyContext()
        ' Only a standalone item loads lookups itself; an item in a collection reads LanguageLK
        ' from the collection instead.
        If ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()

        Me.BeforeGetItem()

        ' UseMaster selects which database the proxy talks to; the second argument is always False
        ' here.
        Dim ActivityRateLanguageProxy As New ActivityRateLanguageProxy(Me.UseMaster, False)
        Dim rep = Await ActivityRateLanguageProxy.GetActivityRateLanguageModelAsync(ID)

        If rep.Success Then
            ' A successful call with no model is turned into a failure with a not-found error, so
            ' a successful reply from this method means ItemModel was set.
            If rep.Model Is Nothing Then
                rep.ResultInformation = ""
                rep.Success = False
                rep.ErrorContext = New ErrorContext($"ActivityRateLanguage with ID {ID} not found", "", "")
                Return rep.ToServerReplyContext
            End If
            'Successful load
            Me.ItemModel = rep.Model
            ' Order matters: the model is assigned first, then linked tables and AfterGetItemAsync
            ' run against it.
            Await LoadLinkedTablesAsync()

            Await Me.AfterGetItemAsync()

            ' Cleared last, because the setters set Modified, and any property assigned by the
            ' after-load hook would otherwise leave the freshly loaded item marked modified.
            Me.Modified = False
        End If
        ' On proxy failure the model, the Modified flag and the hooks are left untouched, and the
        ' failing reply is returned.
        Return rep.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Completes at once with a new reply and loads nothing.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Do Nothing
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Load the Dependant Lookup results for this model
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Do nothing.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    ''' <summary>
    ''' Uses the setting in the ActivityRateLanguage record to save to active master or sync database
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' User code can stop the save: a failed before-hook returns before the proxy is created.
        Dim rep = Await BeforeUpdateUserCodeAsync()
        If rep.Success = False Then Return rep
        Dim ActivityRateLanguageProxy As New ActivityRateLanguageProxy(Me.UseMaster, False)
        rep = Await ActivityRateLanguageProxy.UpdateActivityRateLanguageModelAsync(ItemModel)
        ' If the proxy update fails, the after-hook, the Modified reset and the sync step are
        ' skipped, so the item stays marked modified.
        If rep.Success = False Then Return rep
        'Now update any user code updates.
        rep = Await AfterUpdateUserCodeAsync()
        If rep.Success = False Then Return rep
        ' Modified is cleared only after both the update and the after-hook succeed.
        Me.Modified = False
        'Now update any that require synchronising with Live
        Await UpdateLKDataAsync(ActivityRateLanguageProxy)
        ' The returned reply is the after-hook's; the outcome of the sync step is not reflected in
        ' it.
        Return rep
    End Function

    Public Async Function UpdateLKDataAsync(ActivityRateLanguageProxy As ActivityRateLanguageProxy) As Task
        ' Added or modified records are copied into a new model holding only the four stored
        ' fields and sent to the sync store. Deleted records send only their key. A record in
        ' neither state sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            Dim m As New ActivityRateLanguageModel With {
            .ActivityRateLanguage = Me.ActivityRateLanguage,
            .ActivityRate = Me.ActivityRate,
            .Language = Me.Language,
            .ActivityRateDsc = Me.ActivityRateDsc
            }
            ' The same True argument is passed to both the update and delete sync calls.
            Await ActivityRateLanguageProxy.UpdateActivityRateLanguageToSyncAsync(True, m)
        ElseIf Me.ItemModel.WasDeleted Then
            Await ActivityRateLanguageProxy.DeleteActivityRateLanguageToSyncAsync(True, Me.ActivityRateLanguage)
        End If
    End Function
    ''' <summary>
    ''' Load All the Lookups used by the ActivityRateLanguage Model
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while this one is
            ' still loading skips the fetch. A failed fetch sets it back to False, so lookups are
            ' retried on a later call.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of this method run on a thread-pool thread
            ' rather than the caller's context. That includes the LanguageLK assignment and the
            ' change notifications.
            Dim LKLanguagerep = Await (New LanguageProxy(Me.UseMaster, False)).LanguageLookupAsync("").ConfigureAwait(False)
            Dim LanguageLKList = New List(Of LKLanguageViewModel)
            If LKLanguagerep.Success Then
                For Each tItemModel In LKLanguagerep.ModelList
                    ' Each lookup model is wrapped in its own LKLanguageViewModel, in the order
                    ' the proxy returned them.
                    Dim vm = New LKLanguageViewModel With {.LKLanguageModel = tItemModel}
                    LanguageLKList.Add(vm)
                Next
                LanguageLK = LanguageLKList
            Else
                ' A failed fetch still installs an empty list, so a standalone item's LanguageLK
                ' is an empty list rather than Nothing.
                LanguageLK = New List(Of LKLanguageViewModel)
                LookupsLoaded = False
            End If
            ' Notified in both branches, so bound lists refresh whether the fetch succeeded or
            ' failed.
            RaisePropertyChanged("AvailableLanguageLK")
            RaisePropertyChanged("Language_DisplayName")
        End If

        ' This runs on every call, even when the lookups were already loaded, and the method
        ' returns False when the lookup fetch failed.
        Await LoadLookupsCompletedAsync()
        ' Returns the flag as it stands after LoadLookupsCompletedAsync. A concurrent call that
        ' skipped the fetch can therefore return True before the first call's data has arrived.
        Return LookupsLoaded
    End Function
End Class
