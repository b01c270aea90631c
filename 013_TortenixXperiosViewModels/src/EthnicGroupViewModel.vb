' A view model over a single EthnicGroupModel record. It exposes each column as a bindable
' property, and each property has label, visibility and tooltip companions that user settings can
' override. Getters read ItemModel once a record is loaded, otherwise the LKEthnicGroupViewModel
' held in LKViewModel, and setters change only ItemModel. GetItemAsync loads the record through
' DataProxy.EthnicGroupProxy. SaveDataAsync wraps the server write in user-code hooks, pushes the
' result to sync through UpdateLKDataAsync and refreshes the console's
' LKEthnicGroupViewModelCollection. InitialiseDataloadAsync adopts that collection and renumbers
' clashing positions before the base data load runs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EthnicGroupViewModel
    Inherits RecordCardBaseViewModel(Of EthnicGroupModel)

    ''' <summary>
    ''' Backing field for LKEthnicGroupViewModelCollection. InitialiseDataloadAsync fills it only
    ''' when the console's current collection is an LKEthnicGroupViewModelCollection, so it can stay
    ''' Nothing, and the position-resolving methods must check for that.
    ''' </summary>
    Private m_LKEthnicGroupViewModelCollection As LKEthnicGroupViewModelCollection

    <VSEditor("tblEthnicGroup", "CentralCodes", MaxLength:=50)>
    Public Property CentralCodes As String
        Get
            ' In the designer no record exists, so a fixed placeholder text is returned and bound
            ' controls show something.
            If Bootstrapper.IsDesignMode = True Then
                Return "(CentralCodes Value)"
            End If
            ' ItemModel wins over LKEthnicGroupViewModel, so once a full record is loaded the
            ' lookup copy is ignored. With neither present the getter returns Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.CentralCodes
            ElseIf LKEthnicGroupViewModel IsNot Nothing Then
                Return LKEthnicGroupViewModel.GetValue(Of String)("CentralCodes")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, and so is any write made before ItemModel is loaded. A
            ' lookup-only instance cannot be edited through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldstring = ItemModel.CentralCodes
                ' RaisePropertyChanged fires only when ChangePropertyValue returns True.
                ' PropertyModified runs on every accepted write and receives the value captured
                ' before the change.
                If ChangePropertyValue(ItemModel.CentralCodes, value, "CentralCodes") = True Then
                    Me.RaisePropertyChanged("CentralCodes")
                End If
                Me.PropertyModified("CentralCodes", oldstring, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CentralCodes_Label As String
        Get
            Dim returnstring As String = ""
            ' UserGetLabelDsc fills returnstring by reference when it returns True. Otherwise the
            ' language table is asked for the key, with the English text as the default.
            If UserGetLabelDsc("CentralCodes", returnstring) = False Then
                ' return default label
                returnstring = XperiosLanguage.GetLanguageString("CentralCodes", "Central Codes")
            End If
            Return returnstring
        End Get
    End Property

    Public ReadOnly Property CentralCodes_Visible As Boolean
        Get
            ' A user-code Hide or Show decides outright. Notspecified falls through to the
            ' ViewMode rules, and any other enum value hides the field.
            Dim UserCodeVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CentralCodes")
            Select Case UserCodeVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NotSpecified, so leave to default handling
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Short
                            ' In the Short view an empty value hides the field. VB string equality
                            ' treats Nothing as equal to "", so a missing value hides it as well.
                            If CentralCodes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CentralCodes_ToolTip As String
        Get
            Dim returnstring As String
            ' A user-defined tooltip takes precedence. An empty result from UserDefinedToolTip
            ' falls back to the language string keyed with the _ToolTip suffix.
            returnstring = UserDefinedToolTip("CentralCodes")
            If returnstring = "" Then
                returnstring = XperiosLanguage.GetLanguageString("CentralCodes_ToolTip", "Enter Central Codes")
            End If
            Return returnstring
        End Get
    End Property

    <VSEditor("tblEthnicGroup", "EthnicGroup")>
    Public Property EthnicGroup As Guid
        Get
            ' Designer placeholder, so the key binding has a value without a record.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.EthnicGroup
            ElseIf LKEthnicGroupViewModel IsNot Nothing Then
                ' The lookup view model exposes the key under the name "ID" rather than
                ' "EthnicGroup", so this fallback reads that name.
                Return LKEthnicGroupViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Unlike the string setters there is no Nothing check, because Guid is a value type.
            ' Writes still need a loaded ItemModel.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid = ItemModel.EthnicGroup
                If ChangePropertyValue(ItemModel.EthnicGroup, value, "EthnicGroup") = True Then
                    Me.RaisePropertyChanged("EthnicGroup")
                End If
                Me.PropertyModified("EthnicGroup", oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicGroup_Label As String
        Get
            Dim returnstring As String = ""
            If UserGetLabelDsc("EthnicGroup", returnstring) = False Then
                ' return default label
                returnstring = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return returnstring
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            ' Same precedence as CentralCodes_Visible, except that Notspecified shows the key
            ' whatever the ViewMode.
            Dim UserCodeVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EthnicGroup")
            Select Case UserCodeVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NotSpecified, so leave to default handling
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Complete
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_ToolTip As String
        Get
            Dim returnstring As String
            returnstring = UserDefinedToolTip("EthnicGroup")
            If returnstring = "" Then
                returnstring = XperiosLanguage.GetLanguageString("EthnicGroup_ToolTip", "Enter Ethnic Group")
            End If
            Return returnstring
        End Get
    End Property

    <VSEditor("tblEthnicGroup", "EthnicGroupDsc", MaxLength:=50)>
    Public Property EthnicGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(EthnicGroupDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.EthnicGroupDsc
            ElseIf LKEthnicGroupViewModel IsNot Nothing Then
                Return LKEthnicGroupViewModel.GetValue(Of String)("EthnicGroupDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Same guard as CentralCodes: a Nothing value or a missing ItemModel leaves the record
            ' untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldstring = ItemModel.EthnicGroupDsc
                If ChangePropertyValue(ItemModel.EthnicGroupDsc, value, "EthnicGroupDsc") = True Then
                    Me.RaisePropertyChanged("EthnicGroupDsc")
                End If
                Me.PropertyModified("EthnicGroupDsc", oldstring, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicGroupDsc_Label As String
        Get
            Dim returnstring As String = ""
            If UserGetLabelDsc("EthnicGroupDsc", returnstring) = False Then
                ' return default label
                returnstring = XperiosLanguage.GetLanguageString("EthnicGroupDsc", "Ethnic Group")
            End If
            Return returnstring
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_Visible As Boolean
        Get
            ' Follows the CentralCodes rule: in the Short view an empty or missing description
            ' hides the field.
            Dim UserCodeVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EthnicGroupDsc")
            Select Case UserCodeVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NotSpecified, so leave to default handling
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Short
                            If EthnicGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_ToolTip As String
        Get
            Dim returnstring As String
            returnstring = UserDefinedToolTip("EthnicGroupDsc")

            If returnstring = "" Then
                returnstring = XperiosLanguage.GetLanguageString("EthnicGroupDsc_ToolTip", "Enter Ethnic Group")
            End If

            Return returnstring
        End Get
    End Property

    <VSEditor("tblEthnicGroup", "Position")>
    Public Property Position As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Position
            ElseIf LKEthnicGroupViewModel IsNot Nothing Then
                Return LKEthnicGroupViewModel.GetValue(Of Integer)("Position")
            End If
            ' Returning Nothing from an Integer property yields 0, so Position reads 0 when
            ' neither model is present.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = ItemModel.Position
                If ChangePropertyValue(ItemModel.Position, value, "Position") = True Then
                    Me.RaisePropertyChanged("Position")
                End If
                Me.PropertyModified("Position", oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim returnstring As String = ""
            If UserGetLabelDsc("Position", returnstring) = False Then
                ' return default label
                returnstring = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return returnstring
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Dim UserCodeVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Position")
            Select Case UserCodeVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NotSpecified, so leave to default handling
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Short
                            ' In the Short view a position of 0 hides the field. That includes the
                            ' 0 returned when no model is loaded.
                            If Position = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim returnstring As String
            returnstring = UserDefinedToolTip("Position")
            If returnstring = "" Then
                returnstring = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
            End If
            Return returnstring
        End Get
    End Property

    <VSEditor("tblEthnicGroup", "SelfIdentify")>
    Public Property SelfIdentify As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.SelfIdentify
            ElseIf LKEthnicGroupViewModel IsNot Nothing Then
                Return LKEthnicGroupViewModel.GetValue(Of Boolean)("SelfIdentify")
            End If
            ' Nothing converts to False here, so a view model with neither model reports False.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Boolean value type, so only the ItemModel check guards the write.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Boolean = ItemModel.SelfIdentify
                If ChangePropertyValue(ItemModel.SelfIdentify, value, "SelfIdentify") = True Then
                    Me.RaisePropertyChanged("SelfIdentify")
                End If
                Me.PropertyModified("SelfIdentify", oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SelfIdentify_Label As String
        Get
            Dim returnstring As String = ""
            If UserGetLabelDsc("SelfIdentify", returnstring) = False Then
                ' return default label
                returnstring = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return returnstring
        End Get
    End Property

    Public ReadOnly Property SelfIdentify_Visible As Boolean
        Get
            ' As with EthnicGroup_Visible, Notspecified always shows the field.
            Dim UserCodeVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SelfIdentify")
            Select Case UserCodeVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NotSpecified, so leave to default handling
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Complete
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SelfIdentify_ToolTip As String
        Get
            Dim returnstring As String
            returnstring = UserDefinedToolTip("SelfIdentify")
            If returnstring = "" Then
                returnstring = XperiosLanguage.GetLanguageString("SelfIdentify_ToolTip", "Enter Self Identify")
            End If
            Return returnstring
        End Get
    End Property

    ''' <summary>
    ''' The design-mode placeholder keeps bindings filled in the designer.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            End If
            ' A user-set abbreviation from GetAbbrv comes first. If it is empty, the lookup view
            ' model's AbbrvDsc is used when one exists. Otherwise an abbreviation is derived from
            ' DisplayName through CoreFunctions.GetAbbreviation.
            Dim returnvalue = GetAbbrv()
            If returnvalue = "" Then
                returnvalue = If(LKViewModel Is Nothing, CoreFunctions.GetAbbreviation(DisplayName), LKViewModel.AbbrvDsc)
            End If
            Return returnvalue
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Order of choice: a user-set title, then the lookup view model's DisplayName, then
            ' the description, then "Adding New Record". The last applies only to an added
            ' ItemModel whose description is still empty. A loaded record with a blank description
            ' and no lookup model gives "".
            Dim displaytext As String = GetDisplayName() ' first of all check if the record title has been updated by user
            If displaytext = "" Then
                If LKViewModel Is Nothing Then
                    displaytext = If(EthnicGroupDsc Is Nothing, "", EthnicGroupDsc)
                    If displaytext = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        displaytext = "Adding New Record"
                    End If
                Else
                    displaytext = LKViewModel.DisplayName
                End If
            End If
            Return displaytext
        End Get
    End Property

    ''' <summary>
    ''' A typed view of the base LKViewModel. The column getters fall back to it when ItemModel is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LKEthnicGroupViewModel As LKEthnicGroupViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Holds whatever SetParentExtractViewModel receives.
    ''' </summary>
    Private Property ParentExtractViewModel As EthnicGroupViewModel

    Public Sub New()
    End Sub
    ''' <summary>
    ''' The root and parent are set, and the complex flag stored, before InitialiseViewModel runs,
    ''' so initialisation sees them. The parameterless constructor above skips all of this.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' This record has no lookup values to resolve, so success is reported at once.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub


    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' The record ID is the EthnicGroup key. Because it goes through the property setter, nothing
    ''' happens until ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.EthnicGroup = ID
    End Sub

    Public Property LKEthnicGroupViewModelCollection As LKEthnicGroupViewModelCollection
        Get
            Return m_LKEthnicGroupViewModelCollection
        End Get
        Set(value As LKEthnicGroupViewModelCollection)
            ' ChangePropertyValue receives an empty name here. The change notification is raised
            ' separately, under the property's real name.
            If ChangePropertyValue(m_LKEthnicGroupViewModelCollection, value, "") Then
                RaisePropertyChanged("LKEthnicGroupViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' After a save, the console's collection is refreshed when it is an ethnic-group collection,
    ''' so lookup lists pick up the changed row. The base hook then produces the reply.
    ''' </summary>
    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' if the LK has changed then need to update its collection
        Dim lkvmc As LKEthnicGroupViewModelCollection = Nothing
        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKEthnicGroupViewModelCollection Then
            lkvmc = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKEthnicGroupViewModelCollection)
            lkvmc.RefreshLookupList()
        End If
        If lkvmc IsNot Nothing Then lkvmc.RefreshLookupList()

        Return MyBase.AfterUpdateUserCodeAsync()
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems first. The items below are appended after the standard
        ' set, and the same list is returned.
        MyBase.DefineMenuToolBar()

        ' additional toolbars
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator}) ' menu, toolbar, contextmenu, shortcut
        ' Visibility is a lambda, so ShowToolBarTool is evaluated each time the toolbar asks
        ' rather than once here.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MoveUp", .ToolBarToolTip = XperiosLanguage.GetLanguageString("MoveUp", "Move Item Position Up"), .ButtonPath = "UpArrow",
                       .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveUp")}) ' toolbar, button,
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MoveDown", .ToolBarToolTip = XperiosLanguage.GetLanguageString("MoveDown", "Move Item Position Down"), .ButtonPath = "DownArrow",
                       .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveDown")}) ' toolbar, button,

        Return ToolBarItems
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload reads Me.ID when it calls the
        ' proxy. No parent keys are needed.
        Me.ID = ID ' set internal value
        Return Await GetItemAsync(IncludeDependantsMask) ' call void based item get (as ethnic group has no external parent tables)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no update is needed, nothing is loaded and an empty
        ' ServerReplyContext comes back.
        Dim updaterequired As Boolean = Await UpdateRequiredAsync()
        If updaterequired = False Then
            Return New ServerReplyContext
        End If

        ' Lookups load before the record, so anything bound to them is ready when ItemModel is
        ' assigned.
        LookupsLoaded = Await LoadLookupsAsync()

        ' get the data from the DB
        BeforeGetItem()
        Dim ethnicProxy As New DataProxy.EthnicGroupProxy(UseMaster, False)
        Dim modelrc = Await ethnicProxy.GetEthnicGroupModelAsync(ID)

        If modelrc.Success = True Then
            ' The proxy can report success with no model. That case is turned into a failure with
            ' a not-found error naming the ID, and ItemModel is left unchanged.
            If modelrc.Model Is Nothing Then
                modelrc.ResultInformation = ""
                modelrc.Success = False
                modelrc.ErrorContext = New ErrorContext($"EthnicGroup with ID {ID} not found", "", "")
                Return modelrc.ToServerReplyContext
            End If


            ' and assign the model to the viewmodel 
            ItemModel = modelrc.Model
            ' Linked tables load, then AfterGetItemAsync runs, and only after both is Modified
            ' cleared. That way any property writes made during loading do not leave the record
            ' flagged as changed.
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If

        Return modelrc.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' If a lookup view model is already present, no server call is made and an empty reply is
        ' returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        ' The Using block disposes the proxy once the lookup item and its lookups are loaded.
        Using ethProxy = New DataProxy.EthnicGroupProxy(UseMaster, False)
            Dim modelrc = Await ethProxy.EthnicGroupLookupItemAsync(ID)
            If modelrc.Success Then
                ' Store the data model into the LK view model
                LKViewModel = New LKEthnicGroupViewModel() With {.LKEthnicGroupModel = modelrc.Model}
                Await LoadLookupsAsync()

            End If
            Return modelrc
        End Using

    End Function


    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext
        ' Automatic and user pre-update code run first. A failure returns before any proxy is
        ' created or data written.
        result = Await BeforeUpdateProcessUserCodeAsync() ' this function will process auto and user code, then call BeforeUpdateUserCodeAsync for custom client code
        If result.Success = False Then
            Return result
        End If

        Dim ethnicProxy As New DataProxy.EthnicGroupProxy(UseMaster, False)

        ' An unchanged model skips the server write altogether. result then still holds the
        ' pre-update reply, so AfterUpdateProcessUserCodeAsync still runs when that reply
        ' succeeded.
        If ItemModel.IsAddedOrModifiedOrDeleted() Then
            result = Await BeforeUpdateUserCodeAsync()

            ' UpdateStages and UpdateProgress are advanced around the single write, one stage and
            ' one step.
            UpdateStages += 1
            result = Await ethnicProxy.UpdateEthnicGroupModelAsync(ItemModel)

            UpdateProgress += 1
            If result.Success = True Then
                result = Await AfterUpdateUserCodeAsync()
                If result.Success = True Then
                    ' Modified is cleared only after both the server write and the after-update
                    ' hook succeed. A failure in either leaves the record dirty for another
                    ' attempt.
                    Modified = False
                    ' now update LK collection if LK ethnic group item was modified
                    Dim lkvmc As LKEthnicGroupViewModelCollection = Nothing
                    If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKEthnicGroupViewModelCollection Then lkvmc = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKEthnicGroupViewModelCollection)
                    ' UpdateLKDataAsync branches on WasAddedOrModified and WasDeleted, so it runs
                    ' before AcceptAllChanges at the end of this block.
                    Await UpdateLKDataAsync(ethnicProxy, lkvmc) ' update the linked LK table to sync
                    If lkvmc IsNot Nothing Then lkvmc.RefreshLookupList()
                    ' Raised so bindings to LKViewModel re-read it after the collection entry may
                    ' have been replaced or updated.
                    RaisePropertyChanged("LKViewModel")
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If

        ' The after-update processing runs on any successful path, whether the record was written
        ' or left unchanged.
        If result.Success = True Then
            result = Await AfterUpdateProcessUserCodeAsync()
        End If


        Return result
    End Function

    Public Async Function UpdateLKDataAsync(EthnicGroupProxy As DataProxy.EthnicGroupProxy, LKEthnicGroupViewModelCollection As LKEthnicGroupViewModelCollection) As Task
        ' For an added or modified record, a fresh EthnicGroupModel is built from the current
        ' property values and sent to sync. When a collection is given, the collection entry is
        ' then brought up to date from the server's lookup item.
        If ItemModel.WasAddedOrModified = True Then
            Dim syncmodel As EthnicGroupModel
            syncmodel = New EthnicGroupModel With {
                .EthnicGroup = EthnicGroup,
                .EthnicGroupDsc = EthnicGroupDsc
            }
            syncmodel.Archive = Archive
            syncmodel.Position = Position
            syncmodel.CentralCodes = CentralCodes
            syncmodel.SelfIdentify = SelfIdentify

            ' The sync write happens before any collection work, so it has already been sent even
            ' when a later early exit skips the collection update.
            Dim updateresultc = Await EthnicGroupProxy.UpdateEthnicGroupToSyncAsync(True, syncmodel) ' update the central DB via the sync mechnaism (so that the sync tracking will be set off)
            If LKEthnicGroupViewModelCollection IsNot Nothing Then
                ' if the Lookup list belongs to the LK view model collection then update the currently viewed item
                Dim modelrc = Await EthnicGroupProxy.EthnicGroupLookupItemAsync(EthnicGroup)
                ' A failed or empty lookup fetch leaves the collection untouched.
                If modelrc.Success = True AndAlso modelrc.Model IsNot Nothing Then
                    ' Store the data model into the LK view model
                    Dim lkmodel As LKEthnicGroupModel = modelrc.Model

                    ' A new record gets a new lookup view model appended to VMLK and made current.
                    ' A modified one has its model replaced on the entry whose ID matches
                    ' EthnicGroup.
                    If ItemModel.WasAdded Then
                        ' If VMLK is Nothing the method ends here. The sync write above still
                        ' stands.
                        If LKEthnicGroupViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim vmlk As New LKEthnicGroupViewModel With {.LKEthnicGroupModel = lkmodel}
                        LKEthnicGroupViewModelCollection.VMLK.Add(vmlk)
                        Await LKEthnicGroupViewModelCollection.SetCurrentLKViewModelAsync(vmlk)

                    ElseIf LKEthnicGroupViewModelCollection IsNot Nothing AndAlso LKEthnicGroupViewModelCollection.VMLK IsNot Nothing Then
                        Dim vmlk = LKEthnicGroupViewModelCollection.VMLK.Where(Function(s) s.ID = EthnicGroup).FirstOrDefault
                        ' If no entry matches the ID, nothing in the collection changes.
                        If vmlk IsNot Nothing Then
                            vmlk.LKEthnicGroupModel = lkmodel
                        End If
                    End If
                End If

            End If
        ElseIf ItemModel.WasDeleted = True Then
            ' Deletion removes the matching entry from VMLK, then resets the collection's
            ' selection. The sync delete is sent afterwards, whether or not a collection was
            ' given.
            Dim vmlk As LKEthnicGroupViewModel = Nothing
            If LKEthnicGroupViewModelCollection IsNot Nothing Then
                vmlk = LKEthnicGroupViewModelCollection.VMLK.Where(Function(s) s.ID = EthnicGroup).FirstOrDefault
                Dim lkmodel = If(vmlk Is Nothing, Nothing, vmlk.LKEthnicGroupModel)
                LKEthnicGroupViewModelCollection.VMLK.Remove(vmlk)
                ' Example: after removing the last visible row, VMFilteredLK.Count is 0 and the
                ' current item is cleared to Nothing. With rows remaining, SetSelectedAsync(-1) is
                ' called instead.
                If LKEthnicGroupViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKEthnicGroupViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKEthnicGroupViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            Dim updateresult = Await EthnicGroupProxy.DeleteEthnicGroupToSyncAsync(True, EthnicGroup)

        End If

    End Function
    ''' <summary>
    ''' Overload without a collection: it performs only the sync write or sync delete, and touches
    ''' no lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(EthnicGroupProxy As DataProxy.EthnicGroupProxy) As Task
        If ItemModel.WasAddedOrModified = True Then
            Dim syncmodel As EthnicGroupModel
            syncmodel = New EthnicGroupModel With {
                .EthnicGroup = EthnicGroup,
                .EthnicGroupDsc = EthnicGroupDsc
            }
            ' Fields are copied one by one. The sync model carries only the key, description,
            ' Archive, Position, CentralCodes and SelfIdentify.
            syncmodel.Archive = Archive
            syncmodel.Position = Position
            syncmodel.CentralCodes = CentralCodes
            syncmodel.SelfIdentify = SelfIdentify

            Dim updateresultc = Await EthnicGroupProxy.UpdateEthnicGroupToSyncAsync(True, syncmodel) ' update the central DB via the sync mechnaism (so that the sync tracking will be set off)
        ElseIf ItemModel.WasDeleted = True Then

            Dim updateresult = Await EthnicGroupProxy.DeleteEthnicGroupToSyncAsync(True, EthnicGroup)
        End If
    End Function

    ''' <summary>
    ''' No lookups to load. The flag is set and True is returned, so GetItemAsync always records
    ''' lookups as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The collection is adopted only when the console's current collection has this type.
        ' Otherwise the property keeps its earlier value, and ResolveDuplicatesAsync returns early
        ' if that value is Nothing.
        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKEthnicGroupViewModelCollection Then
            LKEthnicGroupViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKEthnicGroupViewModelCollection)
        End If
        ' Positions are renumbered before the base load, so the data loads after any clashes are
        ' written back.
        Await ResolveDuplicatesAsync()
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Private Async Function ResolvePositionAsync(ID As Guid, NewPosition As Integer) As Task(Of ServerReplyContext)
        Dim aProxy As New DataProxy.EthnicGroupProxy

        ' The record is fetched fresh from the server and only its Position is changed. If the
        ' fetch fails, that reply is returned and nothing is written.
        Dim arc = Await aProxy.GetEthnicGroupModelAsync(ID)
        If arc.Success = True Then
            Dim newmodel = arc.Model
            newmodel.Position = NewPosition
            ' MarkAsModified flags the fetched model as changed. The in-memory VMFilteredLK entry
            ' is then given the new position too, so the list shows it without a reload.
            newmodel.MarkAsModified()
            ' now update the position
            LKEthnicGroupViewModelCollection.VMFilteredLK.Where(Function(s) s.ID = ID).FirstOrDefault.LKEthnicGroupModel.Position = NewPosition

            ' The server write's reply becomes the result for this row.
            Return Await aProxy.UpdateEthnicGroupModelAsync(newmodel)
        End If

        Return arc
    End Function

    ''' <summary>
    ''' Where two rows of the lookup list share a position, numbers the rows 1, 2, 3 ... in
    ''' position order and writes each row whose position changes through ResolvePositionAsync.
    ''' </summary>
    Private Async Function ResolveDuplicatesAsync() As Task
        ' Nothing to renumber without a collection or a filtered list.
        If LKEthnicGroupViewModelCollection Is Nothing OrElse LKEthnicGroupViewModelCollection.VMFilteredLK Is Nothing Then Return
        ' OrderBy is a stable sort, so rows sharing a position keep their existing relative order
        ' when numbered.
        Dim Rows = LKEthnicGroupViewModelCollection.VMFilteredLK.OrderBy(Function(s) s.Position).ToList
        ' Renumbering happens only when positions clash. Gaps alone, such as 1, 3, 7, are left as
        ' they are.
        If Rows.Select(Function(s) s.Position).Distinct.Count = Rows.Count Then Return
        Dim NewPosition As Integer = 0
        ' Example: positions 2, 1, 2, 5 sort to 1, 2, 2, 5 and are numbered 1, 2, 3, 4. Only the
        ' second 2 (to 3) and the 5 (to 4) are written, each awaited in turn.
        For Each Row In Rows
            NewPosition += 1
            If Row.Position <> NewPosition Then Await ResolvePositionAsync(Row.ID, NewPosition)
        Next
    End Function


End Class
