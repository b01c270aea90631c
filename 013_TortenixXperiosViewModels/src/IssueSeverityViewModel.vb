' A record-card view model for issue severity records, bound to one full model and, optionally,
' one lookup row. Each data property reads from the loaded full model first, then from the lookup
' view model, and writes only to the full model, reporting the change and the prior value. The
' companion label, visibility and tooltip properties take a user-code override first and otherwise
' fall back to a language string with an English default. GetItemAsync loads the record through a
' fresh proxy and then runs linked tables and the after-get hook. SaveDataAsync wraps the proxy
' update in user-code hooks, then mirrors the change into the sync copy and the console's lookup
' list through UpdateLKDataAsync, and only after that accepts the model's changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

''' <summary>
''' The base class supplies ItemModel, LKViewModel, ViewMode, ID, Modified and the user-code hooks
''' that every member below relies on.
''' </summary>
Public Class IssueSeverityViewModel
    Inherits RecordCardBaseViewModel(Of IssueSeverityModel)

    '************************************************************************************
    '*** Derived Properties On Models - DERIVED FROM CORE - EXPOSES MODEL PROPERTIES  ***
    '************************************************************************************

    <VSEditor("tblIssueSeverity", "IssueSeverity")>
    Public Property IssueSeverity() As Guid
        Get
            ' In design mode a fixed placeholder is returned, so the designer can render the card
            ' with no record loaded.
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The full model takes precedence. When only GetLookupItemAsync has run, ItemModel is
            ' Nothing and the lookup's "ID" column supplies the value.
            If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverity
            If LKIssueSeverityViewModel IsNot Nothing Then
                Return LKIssueSeverityViewModel.GetValue(Of Guid)("ID")
            End If
            ' With neither source loaded, Return Nothing yields the Guid type's default value.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' The setter does nothing without a loaded ItemModel, so assigning a value on a
            ' lookup-only instance is silently ignored. SetRecordID is subject to the same rule.
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue runs, so that
                ' PropertyModified receives the original.
                Dim rv As Guid = ItemModel.IssueSeverity
                ' The change notification is raised only when ChangePropertyValue reports a
                ' change, but PropertyModified is called even when the value was unchanged.
                If ChangePropertyValue(ItemModel.IssueSeverity, value, "IssueSeverity") Then RaisePropertyChanged("IssueSeverity")
                PropertyModified("IssueSeverity", rv, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverity_Label() As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc returns True when user code fills label. Otherwise the language
            ' string keyed by the property name is used, with the English text as the fallback.
            If UserGetLabelDsc("IssueSeverity", label) = False Then
                label = XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code wins. Notspecified falls back to the view
            ' mode, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("IssueSeverity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this field every view mode yields True, so it is shown unless user code
                    ' hides it.
                    Select Case ViewMode
                        Case _
                            TortenixCoreEnums.RecordCardModeType.Edit,
                            TortenixCoreEnums.RecordCardModeType.Preview,
                            TortenixCoreEnums.RecordCardModeType.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueSeverity_ToolTip() As String
        Get
            ' An empty user-defined tooltip means no override, so the localized default is used.
            Dim ToolTipText As String = UserDefinedToolTip("IssueSeverity")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("IssueSeverity_ToolTip", "Enter Issue Severity")
            End If
            Return ToolTipText
        End Get
    End Property


    <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
    Public Property IssueSeverityDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(IssueSeverityDsc Value)"
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverityDsc
            If LKIssueSeverityViewModel IsNot Nothing Then
                Return LKIssueSeverityViewModel.GetValue(Of String)("IssueSeverityDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Unlike the Guid and Byte setters, the string setters ignore Nothing, so assigning
            ' Nothing leaves the stored description unchanged.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim rv As String = ItemModel.IssueSeverityDsc
                    If ChangePropertyValue(ItemModel.IssueSeverityDsc, value, "IssueSeverityDsc") Then RaisePropertyChanged("IssueSeverityDsc")
                    PropertyModified("IssueSeverityDsc", rv, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverityDsc_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("IssueSeverityDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Edit mode the field is hidden when the description is empty. For example,
                    ' "" <> "" is False, and in Visual Basic Nothing <> "" is also False, so both
                    ' values hide the field. In other modes it is always shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.RecordCardModeType.Edit
                            Return IssueSeverityDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueSeverityDsc_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("IssueSeverityDsc")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("IssueSeverityDsc_ToolTip", "Enter Issue Severity")
            End If
            Return ToolTipText
        End Get
    End Property


    <VSEditor("tblIssueSeverity", "IssueSeverityFullDsc", MaxLength:=1000)>
    Public Property IssueSeverityFullDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(IssueSeverityFullDsc Value)"
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverityFullDsc
            If LKIssueSeverityViewModel IsNot Nothing Then
                Return LKIssueSeverityViewModel.GetValue(Of String)("IssueSeverityFullDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim rv As String = ItemModel.IssueSeverityFullDsc
                    If ChangePropertyValue(ItemModel.IssueSeverityFullDsc, value, "IssueSeverityFullDsc") Then RaisePropertyChanged("IssueSeverityFullDsc")
                    PropertyModified("IssueSeverityFullDsc", rv, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverityFullDsc_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("IssueSeverityFullDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("IssueSeverityFullDsc", "Issue Severity Full")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This follows the same rule as the short description: it is hidden in Edit
                    ' mode when the value is Nothing or "", and shown otherwise.
                    Select Case ViewMode
                        Case TortenixCoreEnums.RecordCardModeType.Edit
                            Return IssueSeverityFullDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueSeverityFullDsc_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("IssueSeverityFullDsc")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("IssueSeverityFullDsc_ToolTip", "Enter Issue Severity Full")
            End If
            Return ToolTipText
        End Get
    End Property


    <VSEditor("tblIssueSeverity", "IssueSeverityImportance")>
    Public Property IssueSeverityImportance() As Byte
        Get
            If Bootstrapper.IsDesignMode() Then
                ' In design mode the placeholder importance is 1.
                Return 1
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverityImportance
            If LKIssueSeverityViewModel IsNot Nothing Then
                Return LKIssueSeverityViewModel.GetValue(Of Byte)("IssueSeverityImportance")
            End If
            ' Return Nothing on a Byte yields 0, so an unloaded card reports an importance of 0.
            Return Nothing
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim rv As Byte = ItemModel.IssueSeverityImportance
                If ChangePropertyValue(ItemModel.IssueSeverityImportance, value, "IssueSeverityImportance") Then RaisePropertyChanged("IssueSeverityImportance")
                PropertyModified("IssueSeverityImportance", rv, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverityImportance_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("IssueSeverityImportance", label) = False Then
                label = XperiosLanguage.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityImportance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case _
                            TortenixCoreEnums.RecordCardModeType.Edit,
                            TortenixCoreEnums.RecordCardModeType.Preview,
                            TortenixCoreEnums.RecordCardModeType.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueSeverityImportance_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("IssueSeverityImportance")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("IssueSeverityImportance_ToolTip", "Enter Issue Severity Importance")
            End If
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "AB"
            End If
            ' The abbreviation from GetAbbrv takes precedence. When that is empty and no lookup is
            ' loaded, the abbreviation is derived from DisplayName; otherwise the lookup's own
            ' abbreviation is used.
            Dim TheAbbrv As String = GetAbbrv()
            If TheAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    TheAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    TheAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return TheAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A display name from GetDisplayName takes precedence. When that is empty, the card's
            ' description is used, or the lookup's display name when a lookup is loaded.
            Dim TheDisplayName As String = GetDisplayName()
            If TheDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    TheDisplayName = If(IssueSeverityDsc Is Nothing, "", IssueSeverityDsc)
                    ' A newly added record with an empty description shows "Adding New Record"
                    ' rather than a blank title.
                    If TheDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        TheDisplayName = "Adding New Record"
                    End If
                Else
                    TheDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return TheDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Returns the base lookup view model as its concrete type, so the getters can call GetValue on
    ''' it.
    ''' </summary>
    Public ReadOnly Property LKIssueSeverityViewModel As LKIssueSeverityViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Sub New()
        MyBase.New() 'This is for compatibility not its use for views.
    End Sub

    ''' <summary>
    ''' The root, the parent and the complex flag are all assigned before InitialiseViewModel is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' This record has no lookup values to set, so the method always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

#Region "Dependents"
    Private Property ParentExtractViewModel As IssueSeverityViewModel
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' This record has no dependent lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

#End Region

    ''' <summary>
    ''' The ID is routed through the IssueSeverity setter, so it only takes effect once ItemModel is
    ''' loaded, and it records a property change.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        IssueSeverity = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload reads Me.ID when calling the
        ' proxy.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' When no refresh is needed, an empty reply is returned and the current ItemModel is kept.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim vmLoadLookups As IssueSeverityViewModel = Me
        ' Lookups are loaded before the record is fetched, and the result is recorded in
        ' LookupsLoaded.
        vmLoadLookups.LookupsLoaded = Await LoadLookupsAsync()
        vmLoadLookups = Nothing

        Dim ModelReply As ServerModelReplyContext(Of IssueSeverityModel)
        ' The before-get hook runs before the proxy call. A new proxy is created for each call,
        ' using the current UseMaster setting.
        BeforeGetItem()
        Dim TheProxy As New IssueSeverityProxy(UseMaster, False)
        ModelReply = Await TheProxy.GetIssueSeverityModelAsync(Me.ID)

        If ModelReply.Success Then
            ' A successful reply with no model is turned into a failure carrying a not-found
            ' message that includes the ID. ItemModel is left as it was.
            If ModelReply.Model Is Nothing Then
                ModelReply.ResultInformation = ""
                ModelReply.Success = False
                ModelReply.ErrorContext = New ErrorContext($"IssueSeverity with ID {Me.ID} not found")
                Return ModelReply.ToServerReplyContext()
            End If

            ' The model is assigned first, then linked tables and the after-get hook run.
            Me.ItemModel = ModelReply.Model

            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            ' Modified is reset last, so changes made by those steps do not leave a freshly loaded
            ' card marked as modified.
            Modified = False

        End If
        ' On a failed reply the error is passed through unchanged, and ItemModel keeps its
        ' previous value.
        Return ModelReply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' A lookup that is already loaded is never refetched, and an empty reply is returned
        ' instead.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext()
        Dim TheProxy As New IssueSeverityProxy(UseMaster, False)

        Dim ModelReply As ServerLKModelReplyContext(Of LKIssueSeverityModel) = Await TheProxy.IssueSeverityLookupItemAsync(Me.ID)

        If ModelReply.Success Then
            ' On success the lookup row is wrapped in a new lookup view model. On failure
            ' LKViewModel stays Nothing, and the getters return default values.
            LKViewModel = New LKIssueSeverityViewModel() With {.LKIssueSeverityModel = ModelReply.Model}
            Await LoadLookupsAsync()
        End If
        Return ModelReply
    End Function

    ''' <summary>
    ''' This record has no linked tables, so an empty, already completed reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext

        ' A failed before-update process hook stops the save before any proxy call is made.
        ReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ReplyContext.Success = False Then Return ReplyContext

        Dim TheProxy As New IssueSeverityProxy(UseMaster, False)

        ' When the model has no added, modified or deleted state, no update is sent. The success
        ' reply from the process hook is carried through, and the after-process hook still runs.
        If ItemModel.IsAddedOrModifiedOrDeleted = True Then
            Dim UpdateReply As ServerReplyContext
            UpdateReply = Await BeforeUpdateUserCodeAsync()

            ReplyContext = UpdateReply
            ' UpdateStages is raised before the proxy update and UpdateProgress after it, so
            ' progress can be reported against the stage count.
            UpdateStages += 1

            ReplyContext = Await TheProxy.UpdateIssueSeverityModelAsync(ItemModel)

            UpdateProgress += 1
            ' The after-update hook runs only when the proxy update succeeded. Its failure skips
            ' the lookup sync and AcceptAllChanges.
            If ReplyContext.Success = True Then
                UpdateReply = Await AfterUpdateUserCodeAsync()
                ReplyContext = UpdateReply
                If ReplyContext.Success Then
                    Modified = False
                    Dim LKVM As LKIssueSeverityViewModelCollection = Nothing

                    ' The console's current lookup collection is used only when it is the issue
                    ' severity collection. Otherwise LKVM stays Nothing, and only the sync copy is
                    ' updated.
                    If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKIssueSeverityViewModelCollection Then
                        LKVM = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                    End If

                    Await UpdateLKDataAsync(TheProxy, LKVM)

                    If LKVM IsNot Nothing Then
                        ' The lookup list is refreshed after the sync, so the console shows the
                        ' added, changed or removed row.
                        LKVM.RefreshLookupList()
                    End If

                    RaisePropertyChanged(NameOf(Me.LKViewModel))
                    ' Changes are accepted only after the lookup sync has run.
                    ItemModel.AcceptAllChanges()
                End If
            End If

        End If

        ' The after-process hook runs only when every earlier step succeeded, including the case
        ' where nothing needed saving.
        If ReplyContext.Success Then
            ReplyContext = Await AfterUpdateProcessUserCodeAsync()
            If ReplyContext.Success = False Then
                Return ReplyContext
            End If
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Mirrors a saved change into the sync copy and, when a collection is supplied, into the
    ''' console's lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueSeverityProxy As IssueSeverityProxy, LKIssueSeverityViewModelCollection As LKIssueSeverityViewModelCollection) As Task
        Try
            If ItemModel.WasAddedOrModified Then
                ' A fresh model is built from the card's current values plus Archive and sent to
                ' the sync store.
                Dim TheModel As IssueSeverityModel = New IssueSeverityModel() With {
                .IssueSeverity = Me.IssueSeverity,
                .IssueSeverityDsc = Me.IssueSeverityDsc,
                .IssueSeverityFullDsc = Me.IssueSeverityFullDsc,
                .IssueSeverityImportance = Me.IssueSeverityImportance
                    }
                TheModel.Archive = Me.Archive
                Await IssueSeverityProxy.UpdateIssueSeverityToSyncAsync(True, TheModel)
                If LKIssueSeverityViewModelCollection IsNot Nothing Then
                    ' The lookup row is re-read by ID, so the list receives the server's lookup
                    ' form of the record.
                    Dim LKModelReply As ServerLKModelReplyContext(Of LKIssueSeverityModel) = Await IssueSeverityProxy.IssueSeverityLookupItemAsync(Me.IssueSeverity)

                    If LKModelReply.Success AndAlso LKModelReply.Model IsNot Nothing Then
                        Dim LKModel As LKIssueSeverityModel = LKModelReply.Model

                        ' An added record is appended to the list and made current. A modified
                        ' record has its lookup model replaced on the list entry with the same ID,
                        ' and a missing entry leaves the list unchanged.
                        If ItemModel.WasAdded Then
                            If LKIssueSeverityViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKVM As New LKIssueSeverityViewModel() With {.LKIssueSeverityModel = LKModel}
                                LKIssueSeverityViewModelCollection.VMLK.Add(LKVM)
                                Await LKIssueSeverityViewModelCollection.SetCurrentLKViewModelAsync(LKVM)
                            End If
                        Else
                            If LKIssueSeverityViewModelCollection IsNot Nothing AndAlso LKIssueSeverityViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKVM As LKIssueSeverityViewModel = LKIssueSeverityViewModelCollection.VMLK.Where(Function(x) x.ID = Me.IssueSeverity).FirstOrDefault()
                                If LKVM IsNot Nothing Then
                                    LKVM.LKIssueSeverityModel = LKModel
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf ItemModel.WasDeleted Then
                Dim LKVM As LKIssueSeverityViewModel = Nothing
                If LKIssueSeverityViewModelCollection IsNot Nothing Then
                    LKVM = LKIssueSeverityViewModelCollection.VMLK.Where(Function(x) x.ID = Me.IssueSeverity).FirstOrDefault()
                    ' When the deleted record is not in the list, the sync copy is deleted and the
                    ' method returns here.
                    If LKVM Is Nothing Then
                        Await IssueSeverityProxy.DeleteIssueSeverityToSyncAsync(True, Me.IssueSeverity)
                        Return
                    End If
                    Dim LKModel As LKIssueSeverityModel = LKVM.LKIssueSeverityModel
                    If LKIssueSeverityViewModelCollection IsNot Nothing AndAlso LKIssueSeverityViewModelCollection.VMLK IsNot Nothing Then
                        ' The deleted row is removed from the list. If the filtered list is then
                        ' empty, the current item is cleared; otherwise the selection is set to
                        ' -1.
                        LKIssueSeverityViewModelCollection.VMLK.Remove(LKVM)
                        If LKIssueSeverityViewModelCollection.VMFilteredLK.Count = 0 Then
                            Await LKIssueSeverityViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                        Else
                            Await LKIssueSeverityViewModelCollection.SetSelectedAsync(-1)
                        End If
                    End If
                End If
                ' The sync copy is deleted after the list update, and also when no collection was
                ' supplied.
                Await IssueSeverityProxy.DeleteIssueSeverityToSyncAsync(True, Me.IssueSeverity)
            End If
        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' This overload updates only the sync copy and never touches a lookup list. It uses the same
    ''' rules for add or modify and for delete as the overload above.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueSeverityProxy As IssueSeverityProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim TheModel As IssueSeverityModel = New IssueSeverityModel() With {
            .IssueSeverity = Me.IssueSeverity,
            .IssueSeverityDsc = Me.IssueSeverityDsc,
            .IssueSeverityFullDsc = Me.IssueSeverityFullDsc,
            .IssueSeverityImportance = Me.IssueSeverityImportance
                }
            TheModel.Archive = Me.Archive
            Await IssueSeverityProxy.UpdateIssueSeverityToSyncAsync(True, TheModel)
        ElseIf ItemModel.WasDeleted Then
            Await IssueSeverityProxy.DeleteIssueSeverityToSyncAsync(True, Me.IssueSeverity)
        End If

    End Function

    ''' <summary>
    ''' This record has no lookup data to load, so it marks lookups as loaded and returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function
End Class
