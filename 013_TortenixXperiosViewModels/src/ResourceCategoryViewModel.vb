' A view model for one resource category record (a Guid key, a description and a one-letter type
' code) binds each field to the UI with label, visibility and tooltip companions that user code
' can override. Field getters read from ItemModel once a record is loaded, fall back to the
' lighter LKResourceCategoryViewModel when only lookup data exists, and return fixed placeholders
' in design mode. GetItemAsync fills ItemModel through ResourceCategoryProxy and then clears
' Modified. SaveDataAsync sends changes to the server between user-code hooks, mirrors them
' through UpdateLKDataAsync into the sync store and the displayed lookup list, and only then
' accepts the changes on ItemModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Public Class ResourceCategoryViewModel
    Inherits RecordCardBaseViewModel(Of ResourceCategoryModel)

#Region "Properties"

    ''' <summary>
    ''' Sources are tried in a fixed order: design mode, then the loaded ItemModel, then the lookup
    ''' view model's "ID" value, and finally a default Guid when neither model is present.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategory")>
    Public Property ResourceCategory As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceCategory
            ElseIf LKResourceCategoryViewModel IsNot Nothing Then
                Return LKResourceCategoryViewModel.GetValue(Of Guid)("ID")
            Else
                Return New Guid()
            End If
        End Get
        Set(value As Guid)
            ' Writes are dropped unless ItemModel is loaded, so nothing is stored into the lookup
            ' view model. PropertyModified runs even when ChangePropertyValue reports no change.
            If ItemModel IsNot Nothing Then
                ' Read before the change call so that PropertyModified receives the value as it
                ' stood before this assignment.
                Dim oldValue = ItemModel.ResourceCategory
                If ChangePropertyValue(ItemModel.ResourceCategory, value, NameOf(ResourceCategory)) Then
                    RaisePropertyChanged(NameOf(ResourceCategory))
                End If
                PropertyModified(NameOf(ResourceCategory), oldValue, True)
            End If
        End Set
    End Property

    'Label
    Public ReadOnly Property ResourceCategory_Label As String
        Get
            Dim s = ""
            ' UserGetLabelDsc returns its text through s and reports whether user code supplied
            ' one. When it returns False, the language lookup is keyed by the property name and
            ' falls back to the English default text.
            If UserGetLabelDsc(NameOf(ResourceCategory), s) = False Then s = XperiosLanguage.GetLanguageString(NameOf(ResourceCategory), "Resource Category")
            Return s
        End Get
    End Property
    'Visible
    Public ReadOnly Property ResourceCategory_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final. Notspecified leaves the key field
            ' visible in every view mode, and any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(ResourceCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.ViewMode_View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Tooltip
    Public ReadOnly Property ResourceCategory_ToolTip As String
        Get
            Dim s = UserDefinedToolTip(NameOf(ResourceCategory))
            ' In VB a Nothing string compares equal to "", so a Nothing from UserDefinedToolTip
            ' also falls through to the language lookup, keyed as "ResourceCategory_ToolTip".
            If s = "" Then s = XperiosLanguage.GetLanguageString($"{NameOf(ResourceCategory)}_ToolTip", "Enter Resource Category")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' The editor attribute caps the description at 100 characters, matching the column it names.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public Property ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceCategoryDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceCategoryDsc
            ElseIf LKResourceCategoryViewModel IsNot Nothing Then
                Return LKResourceCategoryViewModel.GetValue(Of String)("ResourceCategoryDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the Guid key, a Nothing value is ignored here. The description can be emptied
            ' with "" but never set to Nothing through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceCategoryDsc
                If ChangePropertyValue(ItemModel.ResourceCategoryDsc, value, NameOf(ResourceCategoryDsc)) Then
                    RaisePropertyChanged(NameOf(ResourceCategoryDsc))
                End If
                PropertyModified(NameOf(ResourceCategoryDsc), oldValue, True)
            End If
        End Set
    End Property

    'Label
    Public ReadOnly Property ResourceCategoryDsc_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc(NameOf(ResourceCategoryDsc), s) = False Then s = XperiosLanguage.GetLanguageString(NameOf(ResourceCategoryDsc), "Resource Category")
            Return s
        End Get
    End Property
    'Visible
    Public ReadOnly Property ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user decision, a blank description is hidden only in read-only view
                    ' mode. Because VB's "=" treats Nothing as "", a Nothing description is hidden
                    ' as well. In any edit mode the field always shows so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        If ResourceCategoryDsc = "" Then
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

    'Tooltip
    Public ReadOnly Property ResourceCategoryDsc_ToolTip As String
        Get
            Dim s = UserDefinedToolTip(NameOf(ResourceCategoryDsc))
            If s = "" Then s = XperiosLanguage.GetLanguageString($"{NameOf(ResourceCategoryDsc)}_ToolTip", "Enter Resource Category")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' User formatting wins when UserGetFormattedValue returns True. Otherwise the stored code is
    ''' mapped to display text: for example, "M" gives "Sheet Music". Nothing and any unlisted code
    ''' both give "". The setter raises change notification for this property, so bound text follows
    ''' edits to the code.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType_Formatted() As String
        Get
            Dim v = ""
            If UserGetFormattedValue(NameOf(ResourceCategoryType), v) = False Then
                If ResourceCategoryType Is Nothing Then
                    v = ""
                Else
                    Select Case ResourceCategoryType
                        Case "C"
                            v = "Costumes"
                        Case "E"
                            v = "Equipment"
                        Case "I"
                            v = "Instruments"
                        Case "L"
                            v = "License"
                        Case "M"
                            v = "Sheet Music"
                        Case "S"
                            v = "Service"
                        Case Else
                            v = ""
                    End Select
                End If
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 holds the single-letter code decoded by ResourceCategoryType_Formatted. In
    ''' design mode the getter returns "C", so designers see "Costumes" in the formatted property.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public Property ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "C"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceCategoryType
            ElseIf LKResourceCategoryViewModel IsNot Nothing Then
                Return LKResourceCategoryViewModel.GetValue(Of String)("ResourceCategoryType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, as with the description. The type can only be replaced by
            ' another string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceCategoryType
                If ChangePropertyValue(ItemModel.ResourceCategoryType, value, NameOf(ResourceCategoryType)) Then
                    RaisePropertyChanged(NameOf(ResourceCategoryType))
                    ' The formatted text is derived from the code, so bindings to it must be told
                    ' to re-read whenever the code changes.
                    RaisePropertyChanged(NameOf(ResourceCategoryType_Formatted))
                End If
                PropertyModified(NameOf(ResourceCategoryType), oldValue, True)
            End If
        End Set
    End Property

    'Label
    Public ReadOnly Property ResourceCategoryType_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc(NameOf(ResourceCategoryType), s) = False Then s = XperiosLanguage.GetLanguageString(NameOf(ResourceCategoryType), "Resource Category Type")
            Return s
        End Get
    End Property
    'Visible
    Public ReadOnly Property ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceCategoryType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This follows the same view-mode rule as the description: an empty or Nothing
                    ' code is hidden only when viewing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        If ResourceCategoryType = "" Then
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
    ''' Each per-type visibility property asks user code under the key "ResourceCategoryType_" plus
    ''' a suffix, here "_Costume". Notspecified shows the option in every view mode, and unknown
    ''' results hide it.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType_Costume_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility($"{NameOf(ResourceCategoryType)}_Costume")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Equipment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility($"{NameOf(ResourceCategoryType)}_Equipment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Instrument_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility($"{NameOf(ResourceCategoryType)}_Instrument")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_License_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility($"{NameOf(ResourceCategoryType)}_License")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_SheetMusic_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility($"{NameOf(ResourceCategoryType)}_SheetMusic")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the last of the six per-type flags. Each one pairs with a code letter in
    ''' ResourceCategoryType_Formatted.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType_Service_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility($"{NameOf(ResourceCategoryType)}_Service")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Tooltip
    Public ReadOnly Property ResourceCategoryType_ToolTip As String
        Get
            Dim s = UserDefinedToolTip(NameOf(ResourceCategoryType))
            ' The language key is "ResourceCategoryType_ToolTip". The English default is used only
            ' when neither user code nor the language table supplies text.
            If s = "" Then s = XperiosLanguage.GetLanguageString($"{NameOf(ResourceCategoryType)}_ToolTip", "Select the type of Resouce Category")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Design mode short-circuits to "AB". Otherwise a user-supplied GetAbbrv result wins. When
    ''' that is empty, the lookup view model's own AbbrvDsc is used, or the abbreviation is derived
    ''' from DisplayName when no lookup view model exists.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            End If

            Dim result = GetAbbrv()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    result = LKViewModel.AbbrvDsc
                End If
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName lets user code supply the caption, and an empty result falls through
            ' to the defaults below.
            Dim s = GetDisplayName()

            If s = "" Then
                ' Unlike the field getters, this checks the lookup view model before the loaded
                ' record. When LKViewModel is set, its DisplayName is used even if ItemModel is
                ' loaded.
                If LKViewModel Is Nothing Then
                    s = If(ResourceCategoryDsc Is Nothing, "", ResourceCategoryDsc)
                    ' A new record with no description yet gets a placeholder caption instead of
                    ' an empty one. An existing record with a blank description stays "".
                    If s = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        s = "Adding New Record"
                    End If
                Else
                    s = LKViewModel.DisplayName
                End If

            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel that the field getters fall back to when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKResourceCategoryViewModel As LKResourceCategoryViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property


    Private Property ParentExtractViewModel As ResourceCategoryViewModel

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Default constructor used for serialisation
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The root, the parent and the complex flag are assigned before InitialiseViewModel runs, so
    ''' initialisation already sees them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' No extra lookup values are set for this type. Returning True reports success to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        'set additional values, customised by user code
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Set the view model ID. This function should be implemented by properties in derived classes that correspond to the underlying table's PK
    ''' </summary>
    ''' <param name="ID">Example ID can be SellerID, ProductID, CustomerID etc.</param>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' This routes through the ResourceCategory setter, so it has an effect only once ItemModel
        ' exists, and the change is reported through PropertyModified like any user edit.
        Me.ResourceCategory = ID
    End Sub


#End Region


#Region "Load Data"

    ''' <summary>
    ''' ID is stored first because the overload below reads Me.ID when it asks the proxy for the
    ''' record.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync says no reload is needed, a fresh reply is returned and the
        ' current ItemModel and Modified state are left untouched.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        'Load lookups first
        Me.LookupsLoaded = Await LoadLookupsAsync()

        'user code function
        BeforeGetItem()

        ' A new proxy is created for each load, with UseMaster choosing the server side to read
        ' from.
        Dim result As ServerModelReplyContext(Of ResourceCategoryModel) = Await New ResourceCategoryProxy(UseMaster, False).GetResourceCategoryModelAsync(ID)

        If result.Success = True Then
            ' The server can report success with no model. That case is turned into a failure with
            ' a not-found error, and ItemModel keeps its previous value.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"ResourceCategory with ID {Me.ID} not found", "", "")
                Return result.ToServerReplyContext()
            End If

            'Scope modelling
            Me.ItemModel = result.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Me.Modified = False
        End If

        ' A failed server reply is passed back as is, and the previous ItemModel remains.
        Return result.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup item is fetched only once. While LKViewModel is already set, a fresh reply is
        ' returned without calling the server.
        If LKViewModel Is Nothing Then
            Dim result As ServerLKModelReplyContext(Of LKResourceCategoryModel)
            Using proxy As New ResourceCategoryProxy(UseMaster, False)
                result = Await proxy.ResourceCategoryLookupItemAsync(Me.ID)

                ' On failure LKViewModel stays Nothing, so a later call tries the server again.
                ' The proxy is disposed by the Using block either way.
                If result.Success = True Then
                    Me.LKViewModel = New LKResourceCategoryViewModel() With {.LKResourceCategoryModel = result.Model}
                    'lookup user code function
                    Await LoadLookupsAsync()
                End If

                Return result
            End Using
        End If

        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' This type has no linked tables, so an already-completed empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' If the pre-update user code fails, nothing is sent to the server, the after-process hook
        ' is skipped, and that failure reply is returned.
        Dim reply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If reply.Success = True Then
            Dim proxy As New ResourceCategoryProxy(UseMaster, False)

            'Continue if something needs to be updated
            If ItemModel.IsAddedOrModifiedOrDeleted = True Then
                'Run user code function BEFORE
                reply = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages counts the server calls this save plans, and UpdateProgress counts
                ' the ones finished, so progress can be shown as one step per update.
                UpdateStages += 1
                reply = Await proxy.UpdateResourceCategoryModelAsync(ItemModel)
                UpdateProgress += 1

                If reply.Success = True Then
                    'Run user code function
                    reply = Await AfterUpdateUserCodeAsync()
                    If reply.Success = True Then
                        Me.Modified = False

                        Dim lkvms As LKResourceCategoryViewModelCollection = Nothing
                        ' The displayed lookup collection is only touched when it holds resource
                        ' categories. Otherwise lkvms stays Nothing and UpdateLKDataAsync only
                        ' updates the sync store.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKResourceCategoryViewModelCollection Then
                            lkvms = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKResourceCategoryViewModelCollection)

                        End If
                        Await UpdateLKDataAsync(proxy, lkvms)
                        If lkvms Is Nothing = False Then lkvms.RefreshLookupList()

                        'Let the UI know the current viewmodel has been updated
                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' This must come after UpdateLKDataAsync, which branches on the
                        ' WasAddedOrModified and WasDeleted state of ItemModel.
                        ItemModel.AcceptAllChanges() 'Everything is updated in DB so reset all Add/Update flags
                    End If
                End If
            End If
        End If

        ' The after-process hook runs only when every earlier step succeeded, including the case
        ' where nothing needed saving.
        If reply.Success = True Then
            reply = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return reply

    End Function

    ''' <summary>
    ''' This mirrors a completed save into the local sync store and, when a collection is passed,
    ''' into the lookup list. An added record is appended and made current, a modified one has its
    ''' lookup model replaced in place, and a deleted one is removed from the list before the sync
    ''' store delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ResourceCategoryProxy As ResourceCategoryProxy, LKResourceCategoryViewModelCollection As LKResourceCategoryViewModelCollection) As Task
        If ItemModel.WasAddedOrModified = True Then
            ' The sync copy carries only the key, description, type and Archive flag, and is built
            ' from the view model's current property values.
            Dim pm As New ResourceCategoryModel() With {
                                        .ResourceCategory = ResourceCategory,
                                        .ResourceCategoryDsc = ResourceCategoryDsc,
                                        .ResourceCategoryType = ResourceCategoryType
                                        }
            pm.Archive = Archive
            Dim reply As ServerReplyContext = Await ResourceCategoryProxy.UpdateResourceCategoryToSyncAsync(True, pm)

            If LKResourceCategoryViewModelCollection Is Nothing = False Then
                'Update lookup linked viewmodelcollection "LKResourceCategoryViewModelCollection" before updating LKLookupData
                Dim lkplm = Await ResourceCategoryProxy.ResourceCategoryLookupItemAsync(ResourceCategory)
                If lkplm.Success = True AndAlso lkplm.Model Is Nothing = False Then
                    Dim LKResourceCategoryModel As LKResourceCategoryModel = lkplm.Model
                    If ItemModel.WasAdded = True Then
                        If LKResourceCategoryViewModelCollection.VMLK Is Nothing = False Then
                            Dim vmlk As New LKResourceCategoryViewModel With {.LKResourceCategoryModel = LKResourceCategoryModel}
                            LKResourceCategoryViewModelCollection.VMLK.Add(vmlk)

                            Await LKResourceCategoryViewModelCollection.SetCurrentLKViewModelAsync(vmlk)
                        End If
                    Else
                        If LKResourceCategoryViewModelCollection Is Nothing = False AndAlso LKResourceCategoryViewModelCollection.VMLK Is Nothing = False Then
                            ' Entries are matched by ID. If the edited record has no entry in the
                            ' list, nothing in the list changes.
                            Dim lkvm = LKResourceCategoryViewModelCollection.VMLK.Where(Function(m) m.ID = ResourceCategory).FirstOrDefault()
                            If lkvm Is Nothing = False Then
                                lkvm.LKResourceCategoryModel = LKResourceCategoryModel
                            End If
                        End If
                    End If

                End If
            End If

        ElseIf ItemModel.WasDeleted = True Then
            'Update lookup linked viewmodelcollection "LKResourceCategoryViewModelCollection" 
            Dim vmlk As LKResourceCategoryViewModel = Nothing
            If LKResourceCategoryViewModelCollection Is Nothing = False Then vmlk = LKResourceCategoryViewModelCollection.VMLK.Where(Function(m) m.ID = ResourceCategory).FirstOrDefault()
            If vmlk Is Nothing = False Then
                Dim m = vmlk.LKResourceCategoryModel
                LKResourceCategoryViewModelCollection.VMLK.Remove(vmlk)

                ' After a removal, an empty filtered list clears the current lookup item.
                ' Otherwise the selection is reset to index -1 so that no stale row stays
                ' selected.
                If LKResourceCategoryViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKResourceCategoryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKResourceCategoryViewModelCollection.SetSelectedAsync(-1)
                End If

            End If


            ' The sync store delete runs whether or not a matching list entry was found.
            Dim reply As ServerReplyContext = Await ResourceCategoryProxy.DeleteResourceCategoryToSyncAsync(True, ResourceCategory)
        End If

    End Function

    ''' <summary>
    ''' This overload updates only the sync store and leaves every lookup list alone. It uses the
    ''' same change-state tests as the overload above.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ResourceCategoryProxy As ResourceCategoryProxy) As Task
        If ItemModel.WasAddedOrModified = True Then
            Dim pm As New ResourceCategoryModel() With {
                                        .ResourceCategory = ResourceCategory,
                                        .ResourceCategoryDsc = ResourceCategoryDsc,
                                        .ResourceCategoryType = ResourceCategoryType
                                        }
            pm.Archive = Archive
            Dim reply As ServerReplyContext = Await ResourceCategoryProxy.UpdateResourceCategoryToSyncAsync(True, pm)
        ElseIf ItemModel.WasDeleted = True Then
            Dim reply As ServerReplyContext = Await ResourceCategoryProxy.DeleteResourceCategoryToSyncAsync(True, ResourceCategory)
        End If

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This view model has no lookups to load, so it only marks them loaded and reports
        ' success.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function


#End Region


End Class
