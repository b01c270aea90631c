' Binds one remission record to a form, reading and writing its identifier, description, type and
' value. Each field getter prefers the loaded ItemModel and falls back to the lookup view model
' LKRemissionViewModel. Each setter writes through ChangePropertyValue and PropertyModified.
' Companion _Label, _Visible, _ToolTip and _Formatted properties take user-code overrides first,
' then defaults. GetItem loads the model through RemissionProxy, and Save sends changes to the
' server, then UpdateLKData pushes a sync copy and patches the console's lookup list. ID must be
' set before GetItem, and every setter reads ItemModel, so a model must be loaded before any field
' is assigned.
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel

Public Class RemissionViewModel
     Inherits RecordCardBaseViewModel(Of RemissionModel)
    <VSEditor("tblRemission", "Remission")> _
    Public Property Remission() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded model wins over the lookup row, so after GetItem the form shows the
            ' editable copy rather than the summary data.
            If ItemModel IsNot Nothing Then Return ItemModel.Remission
            If LKRemissionViewModel IsNot Nothing Then Return LKRemissionViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' The old value is captured before ChangePropertyValue runs so PropertyModified
            ' receives the value as it was before the assignment; an ItemModel of Nothing throws
            ' here.
            Dim _OldValue As Guid = ItemModel.Remission
            Dim ischanged As Boolean = ChangePropertyValue(ItemModel.Remission, value, "Remission")
            ' Only a change reported by ChangePropertyValue raises the notification, but
            ' PropertyModified below is called whether or not the value changed.
            If ischanged Then RaisePropertyChanged("Remission")
            PropertyModified(Of Guid)("Remission", _OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A label supplied by user code through UserGetLabelDsc wins; otherwise the text comes from
    ''' EnsembleViewModel.GetTextString, keyed by the field name and given a second caption string.
    ''' </summary>
    Public ReadOnly Property Remission_Label As String
        Get
            Dim _LabelDsc As String = ""
            If Not UserGetLabelDsc("Remission", _LabelDsc) Then
                _LabelDsc = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If
            Return _LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The visibility hook decides first: Hidden gives False and Visible gives True.
    ''' ControlDependant gives True in every view mode for this field, since it has no emptiness
    ''' test. Any other value gives False.
    ''' </summary>
    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlDependant
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'If Column Is Not NullAble - Control it is Visible
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Remission_ToolTip As String
        Get
            ' An empty string from UserDefinedToolTip means no override, so the fixed prompt is
            ' used instead.
            Dim _Tip as String = UserDefinedToolTip("Remission")
            If _Tip = "" Then _Tip = "Enter Remission"
            Return _Tip
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)> _
    Public Property RemissionDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(RemissionDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.RemissionDsc
            ' With no loaded model, the description is read from the lookup row's "RemissionDsc"
            ' column.
            If LKRemissionViewModel IsNot Nothing Then Return LKRemissionViewModel.GetValue(Of String)("RemissionDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored without notification, so bindings that push a null
            ' leave the stored description as it was.
            If value Is Nothing Then Exit Property
            Dim _OldValue As String = ItemModel.RemissionDsc
            Dim ischanged As Boolean = ChangePropertyValue(ItemModel.RemissionDsc, value, "RemissionDsc")
            If ischanged Then RaisePropertyChanged("RemissionDsc")
            PropertyModified(Of String)("RemissionDsc", _OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RemissionDsc_Label As String
        Get
            Dim _LabelDsc As String = ""
            If Not UserGetLabelDsc("RemissionDsc", _LabelDsc) Then
                _LabelDsc = EnsembleViewModel.GetTextString("RemissionDsc", "Remission")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlDependant
                    ' In View mode an empty description hides the field. Because VB compares
                    ' Nothing = "" as True, a Nothing description is hidden too. In edit modes the
                    ' field always shows so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'If Column Is Not NullAble - Control it is Visible
                        If RemissionDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RemissionDsc_ToolTip As String
        Get
            Dim _Tip as String = UserDefinedToolTip("RemissionDsc")
            If _Tip = "" Then _Tip = "Enter RemissionDsc"
            Return _Tip
        End Get
    End Property
    ''' <summary>
    ''' The formatted text comes from the user hook when it supplies one. Otherwise the code is
    ''' mapped: "P" gives "Percentage Remission", "V" gives "Value Remission", and Nothing or any
    ''' other code gives an empty string.
    ''' </summary>
    Public ReadOnly Property RemissionType_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("RemissionType", _Value) Then
                If RemissionType Is Nothing Then
                    _Value = ""
                Else
                    Select Case RemissionType
                        Case "P"
                          _Value = "Percentage Remission"
                        Case "V"
                          _Value = "Value Remission"
                        Case else
                            _Value = ""
                    End Select
                End If
            End If
            Return _Value
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)> _
    Public Property RemissionType() As String
        Get
            If Bootstrapper.isDesignMode Then Return "P"
            If ItemModel IsNot Nothing Then Return ItemModel.RemissionType
            If LKRemissionViewModel IsNot Nothing Then Return LKRemissionViewModel.GetValue(Of String)("RemissionType")
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            Dim _OldValue As String = ItemModel.RemissionType
            Dim ischanged As Boolean = ChangePropertyValue(ItemModel.RemissionType, value, "RemissionType")
            ' The formatted text is derived from RemissionType, so both notifications are raised
            ' together to keep a bound description in step with the code.
            If ischanged Then
                RaisePropertyChanged("RemissionType")
                RaisePropertyChanged("RemissionType_Formatted")
            End If
            PropertyModified(Of String)("RemissionType", _OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RemissionType_Label As String
        Get
            Dim _LabelDsc As String = ""
            If Not UserGetLabelDsc("RemissionType", _LabelDsc) Then
                _LabelDsc = EnsembleViewModel.GetTextString("RemissionType", "Remission Type")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlDependant
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'If Column Is Not NullAble - Control it is Visible
                        If RemissionType = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RemissionType_ToolTip As String
        Get
            Dim _Tip as String = UserDefinedToolTip("RemissionType")
            ' The default prompt matches the two codes that RemissionType_Formatted recognises.
            If _Tip = "" Then _Tip = "Select either Value or Percentage"
            Return _Tip
        End Get
    End Property
    ''' <summary>
    ''' Without a user override the value is formatted with the "c" currency specifier of the
    ''' current culture, so 12.5 is shown with that culture's currency symbol and decimals.
    ''' </summary>
    Public ReadOnly Property RemissionValue_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("RemissionValue", _Value) Then
                _Value = String.Format("{0:c}", RemissionValue)
            End If
            Return _Value
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionValue")> _
    Public Property RemissionValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.RemissionValue
            If LKRemissionViewModel IsNot Nothing Then Return LKRemissionViewModel.GetValue(Of Decimal)("RemissionValue")
            ' Returning Nothing from a Decimal property yields 0, which RemissionValue_Visible
            ' treats as no value in View mode.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            Dim _OldValue As Decimal = ItemModel.RemissionValue
            ' Both the raw value and its formatted text are notified on change, because
            ' RemissionValue_Formatted is computed from this value on every read.
            Dim ischanged As Boolean = ChangePropertyValue(ItemModel.RemissionValue, value, "RemissionValue")
            If ischanged Then 
                RaisePropertyChanged("RemissionValue")
                RaisePropertyChanged("RemissionValue_Formatted")
            End If
            PropertyModified(Of Decimal)("RemissionValue", _OldValue, True)
        End Set
    End Property
    Public ReadOnly Property RemissionValue_Label As String
        Get
            Dim _LabelDsc As String = ""
            If Not UserGetLabelDsc("RemissionValue", _LabelDsc) Then
                _LabelDsc = EnsembleViewModel.GetTextString("RemissionValue", "Remission Value")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlDependant
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'If Column Is Not NullAble - Control it is Visible
                        If RemissionValue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RemissionValue_ToolTip As String
        Get
            Dim _Tip as String = UserDefinedToolTip("RemissionValue")
            If _Tip = "" Then _Tip = "Enter RemissionValue"
            Return _Tip
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied abbreviation from GetAbbrv wins. Otherwise, with no lookup row the
    ''' abbreviation is derived from DisplayName by CoreFunctions.GetAbbreviation, and with a lookup
    ''' row its own AbbrvDsc is used.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            Dim _Abbrv As String = GetAbbrv()
            If _Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    _Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    _Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return _Abbrv
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied name from GetDisplayName wins. Unlike the field getters, a present lookup
    ''' row takes precedence over ItemModel here, so the name comes from LKViewModel.DisplayName
    ''' whenever a lookup row exists.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Dim _Name As String = GetDisplayName()
            If _Name = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing description is turned into an empty string so the check below can
                    ' test a single case.
                    _Name = CoreFunctions.IIf(Of String)(RemissionDsc Is Nothing, "", RemissionDsc)
                    ' A new record with no description yet gets a placeholder caption. A record
                    ' that is not newly added keeps an empty name.
                    If _Name = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded = True Then _Name = "Adding New Record"
                Else
                    _Name = LKViewModel.DisplayName
                End If
            End If
            Return _Name
        End Get
    End Property
    Public ReadOnly Property FormWidth() As Integer
        Get
            ' Only a positive width from UserGetFormWidth overrides the default; zero or a
            ' negative value falls back to 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800 'Default
        End Get
    End Property
    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Only a positive height from UserGetFormHeight overrides the default; zero or a
            ' negative value falls back to 350.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 350   'Default
        End Get
    End Property
    Private Property vmLK As ObservableCollection(Of ILKRemissionViewModel)
    ''' <summary>
    ''' Exposes the base class's LKViewModel as the remission lookup type; the field getters use it
    ''' as their fallback when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKRemissionViewModel As LKRemissionViewModel
        Get
            Return LKViewModel
        End Get
    End Property
        ''' <summary>
        ''' Parameterless construction is used by RemissionViewModel_DesignMode, which then fills in
        ''' the models directly.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel,Optional ByVal ViewModel As ICommonViewModel = Nothing)
            Me.ParentRecordCardViewModel = ParentRecordCardViewModel
            Me.ParentContainerViewModel = ParentContainerViewModel
            ' When no separate view model is passed, the parent record card also serves as
            ' ParentViewModel.
            If ViewModel Is Nothing Then
                Me.ParentViewModel = ParentRecordCardViewModel
            Else
                Me.ParentViewModel = ViewModel
            End If

        End Sub
    ''' <summary>
    ''' No lookup values need setting for this record, so the method reports success
    ''' unconditionally.
    ''' </summary>
    Protected Overrides Function SetLookupValues() as Boolean
        Dim _Ret as Boolean = True
        Return _Ret
    End Function
    Protected Overrides Sub ClearDependencyLists()
    End Sub
    ''' <summary>
    ''' Called by GetItem after ItemModel is replaced; the body is empty because no linked tables
    ''' are loaded for this record.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' The ID goes through the Remission setter, so a loaded ItemModel is required and the
        ' change passes through PropertyModified.
        Remission = ID
    End Sub
    ''' <summary>
    ''' Builds an instance with empty model and lookup objects so that bindings can resolve every
    ''' property without server access.
    ''' </summary>
    Public Shared ReadOnly Property RemissionViewModel_DesignMode() As RemissionViewModel
        Get
            Dim s As New RemissionViewModel
            s.ItemModel = New RemissionModel
            s.LKViewModel = New LKRemissionViewModel With {.LKRemissionModel = New LKRemissionModel}
            Return s
        End Get
    End Property
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
            ' The ID is stored on the instance because the overload below reads Me.ID rather than
            ' taking it as a parameter.
            Me.ID = ID
            Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

            Me.IncludeDependantsMask = IncludeDependantsMask
            ' When UpdateRequired reports nothing to do, an empty ServerReplyContext is returned
            ' and the current ItemModel is kept.
            If Not UpdateRequired() Then Return New ServerReplyContext
            ' Lookups are loaded once. LoadLookups sets LookupsLoaded to True, so later calls skip
            ' this step.
            If Not LookupsLoaded Then Me.LookupsLoaded = Await LoadLookups()
            BeforeGetItem()
            Dim RemissionProxy As New RemissionProxy
            Dim result As ServerModelReplyContext(Of RemissionModel) = Await RemissionProxy.GetRemissionAsync(ID, False)
            ' On a failed call the result is passed back unchanged and ItemModel keeps its
            ' previous content.
            If result.Success Then
                ' A successful reply without a model is turned into a failure carrying a not-found
                ' message with the requested ID, so callers can rely on Success meaning a record
                ' was loaded.
                If result.Model Is Nothing Then
                    result.ResultInformation = ""
                    result.Success = false
                    result.ErrorContext = New ErrorContext(String.Format("Remission with ID {0} not found", ID), "", "")
                    Return result.ToServerReplyContext
                End If
                ItemModel = result.Model
                LoadLinkedTables()
                AfterGetItem()
                ' An empty property name tells bindings that every property may have changed,
                ' refreshing all fields, labels and visibilities at once.
                RaisePropertyChanged("")
                ' Modified is cleared last, after AfterGetItem has run, so the freshly loaded
                ' record starts unmodified.
                Modified = False
            End If
            Return result.ToServerReplyContext

    End Function
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    
            ' The lookup row is fetched only when none exists yet; an existing LKViewModel is kept
            ' and an empty reply is returned.
            If LKViewModel Is Nothing Then
                Using RemissionProxy As New RemissionProxy
                    Dim ReplyContext As ServerLKModelReplyContext(Of LKRemissionModel) = Await RemissionProxy.RemissionLookupItemAsync(ID, False)
                    If ReplyContext.Success Then
                        LKViewModel = New LKRemissionViewModel With {.LKRemissionModel = ReplyContext.Model}
                        Await LoadLookups()
                    End If
                    ' The reply is returned whether or not it succeeded, and a failure leaves
                    ' LKViewModel as Nothing.
                    Return ReplyContext
                End Using
            End If
            Return New ServerReplyContext()
    End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
            ' A failed OKToSave stops the save before the screen-update indicator starts, so no
            ' EndScreenUpdate is needed on that path.
            Dim result As ServerReplyContext = OKToSave()
            If Not result.Success Then Return result
            StartScreenUpdate("Updating " & DisplayName, 0)
            result = Await BeforeUpdateUserCode()
            If result.Success Then
                Dim RemissionProxy As New RemissionProxy
                ' The server is contacted only when the model carries pending additions, edits or
                ' deletion; otherwise the result from BeforeUpdateUserCode is returned as it
                ' stands.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages is raised before the call and UpdateProgress after it, so the
                    ' progress indicator counts this update as one finished stage.
                    UpdateStages += 1
                    result = Await RemissionProxy.UpdateRemissionAsync(ItemModel, False)
                    UpdateProgress += 1
                    If result.Success Then
                        Dim _LKRemissionViewModelCollection as LKRemissionViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds remission
                        ' lookups. For any other list type it stays Nothing, and the list refresh
                        ' and in-place patching are skipped.
                        If TypeOf(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKRemissionViewModelCollection Then
                            _LKRemissionViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKRemissionViewModelCollection)
                        End If
                        result = Await AfterUpdateUserCode()
                        If result.Success Then
                            Modified = False
                            ' UpdateLKData reads WasAddedOrModified, WasAdded and WasDeleted on
                            ' the model, and it runs before AcceptAllChanges below.
                            Await UpdateLKData(RemissionProxy, _LKRemissionViewModelCollection)
                            If _LKRemissionViewModelCollection IsNot Nothing Then _LKRemissionViewModelCollection.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            ' Every path that started the screen update reaches this call when no exception is
            ' thrown, including failed server or user-code results.
            EndScreenUpdate()
            Return result
    End Function
    Public Async Function UpdateLKData(ByVal RemissionProxy As RemissionProxy, ByVal LKRemissionViewModelCollection As LKRemissionViewModelCollection) As Task
            ' Added or modified records are copied field by field from the view model's properties
            ' into a sync model and sent to the sync store.
            If ItemModel.WasAddedOrModified Then
                Dim syncModel As New syncRemissionModel
                syncModel.Remission = Remission
                syncModel.RemissionDsc = RemissionDsc
                syncModel.RemissionType = RemissionType
                syncModel.RemissionValue = RemissionValue
                syncModel.Archive = Archive
                Await RemissionProxy.UpdateRemissionToSyncAsync(True, syncModel, False)
                If LKRemissionViewModelCollection IsNot Nothing Then
                    ' The fresh lookup row is fetched by the record's ID after the update, so the
                    ' list shows the server's current summary and not a copy built locally.
                    Dim ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKRemissionModel) = Await RemissionProxy.RemissionLookupItemAsync(Remission, False)
                    If ServerLKModelReplyContext.Success AndAlso Not ServerLKModelReplyContext.Model Is Nothing Then
                        Dim LKRemissionModel As LKRemissionModel = ServerLKModelReplyContext.Model
                        ' A new record's lookup row is appended to the list, while an edited
                        ' record's existing entry is found by ID and given the new model in place.
                        If ItemModel.WasAdded Then
                            If LKRemissionViewModelCollection.vmLK IsNot Nothing Then LKRemissionViewModelCollection.vmLK.Add(New LKRemissionViewModel With {.LKRemissionModel = LKRemissionModel})
                        Else
                            Dim LKRemissionViewModel = LKRemissionViewModelCollection.vmLK.Where(Function(lk) lk.ID = Remission).FirstOrDefault
                            If LKRemissionViewModel IsNot Nothing Then LKRemissionViewModel.LKRemissionModel = LKRemissionModel
                        End If
                    End If
                End If
            ElseIf ItemModel.WasDeleted Then
                Dim LKRemissionViewModel As LKRemissionViewModel = Nothing
                Dim LKRemissionModel As LKRemissionModel = Nothing
                If LKRemissionViewModelCollection IsNot Nothing Then
                    LKRemissionViewModel = LKRemissionViewModelCollection.vmLK.Where(Function(lk) lk.ID = Remission).FirstOrDefault
                    LKRemissionModel = LKRemissionViewModel.LKRemissionModel
                    LKRemissionViewModelCollection.vmLK.Remove(LKRemissionViewModel)
                End If
                Await RemissionProxy.DeleteRemissionToSyncAsync(True, Remission, False)
            End If
    End Function
    ''' <summary>
    ''' Same sync step as the overload above for callers that have no lookup list to patch: only the
    ''' sync store is updated.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal RemissionProxy As RemissionProxy) As Task
            If ItemModel.WasAddedOrModified Then
                Dim syncModel As New syncRemissionModel
                syncModel.Remission = Remission
                syncModel.RemissionDsc = RemissionDsc
                syncModel.RemissionType = RemissionType
                syncModel.RemissionValue = RemissionValue
                syncModel.Archive = Archive
                Await RemissionProxy.UpdateRemissionToSyncAsync(True, syncModel, False)
            ElseIf ItemModel.WasDeleted Then
                Await RemissionProxy.DeleteRemissionToSyncAsync(True, Remission, False)
            End If
    End Function
    ''' <summary>
    ''' This record has no lookups to load, so the method marks them loaded and reports success.
    ''' GetItem and GetLookupItem rely on that flag.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

 End Class
