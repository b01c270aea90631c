#Region "   Imports"

Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy


#End Region

Public Class UserGroupViewModel
    Inherits RecordCardBaseViewModel(Of UserGroupModel)

#Region "Visible, Enabled and Text"

    <VSEditor("tblUserGroup", "UserGroup")>
    Public Property UserGroup As Guid
        Get
            'Get the value from the Model associated with the View Model. This currently uses a common routine and is a candidate for code generation
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The loaded ItemModel is preferred. Before the full record is fetched, the id
            ' comes from the lookup row's "ID" column.
            If Not ItemModel Is Nothing Then Return ItemModel.UserGroup
            If Not LKUserGroupViewModel Is Nothing Then Return LKUserGroupViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim OldValue = ItemModel.UserGroup
            If ChangePropertyValue(ItemModel.UserGroup, value) Then
                RaisePropertyChanged()
                'Call any property rules here - if this property is dependant on other property values.
            End If
            ' PropertyModified is reported with the old value whether or not
            ' ChangePropertyValue saw a change.
            PropertyModified("UserGroup", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property UserGroup_Label As String
        Get
            Dim result As String = "" 'Note, an empty string will result in the default xaml label
            ' Without a user-defined label, the text table entry "UserGroup" is used, with
            ' "User Group" as its default.
            If Not UserGetLabelDsc("UserGroup", result) Then result = EnsembleViewModel.GetTextString("UserGroup", "User Group")
            Return result
        End Get
    End Property
    Public ReadOnly Property UserGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Extended Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            ' Any visibility value not listed above hides the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property UserGroup_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UserGroup")
            If result = "" Then result = "Enter UserGroup"
            Return result
        End Get
    End Property

    <VSEditor("tblUserGroup", "UserGroupDsc", MaxLength:=50)>
    Public Property UserGroupDsc As String
        Get
            'Get the value from the Model associated with the View Model. This currently uses a common routine and is a candidate for code generation
            If Bootstrapper.isDesignMode = True Then Return "(UserGroupDsc Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.UserGroupDsc
            If Not LKUserGroupViewModel Is Nothing Then Return LKUserGroupViewModel.GetValue(Of String)("UserGroupDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so the description cannot be set to Nothing through
            ' this setter. An empty string is still accepted.
            If value Is Nothing Then Return
            Dim OldValue = ItemModel.UserGroupDsc
            If ChangePropertyValue(ItemModel.UserGroupDsc, value) Then
                RaisePropertyChanged()
                'Call any property rules here - if this property is dependant on other property values.
            End If
            PropertyModified("UserGroupDsc", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property UserGroupDsc_Label As String
        Get
            Dim result As String = "" 'Note, an empty string will result in the default xaml label
            If Not UserGetLabelDsc("UserGroupDsc", result) Then result = EnsembleViewModel.GetTextString("UserGroupDsc", "User Group")
            Return result
        End Get
    End Property
    Public ReadOnly Property UserGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Extended Then
                        ' In Extended view an empty description hides the field. In VB a
                        ' Nothing string also compares equal to "" here.
                        If UserGroupDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            ' Any visibility value not listed above hides the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property UserGroupDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UserGroupDsc")
            If result = "" Then result = "Enter UserGroupDsc"
            Return result
        End Get
    End Property

#End Region


    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "AB"
            Dim result As String = GetAbbrv()
            If result = "" Then
                'The base function can handle the majority of logic, However,  sometimes there are complexities which need 
                'to be overridden. This shall be done here
                If LKViewModel Is Nothing Then
                    ' Fallback order is the base GetAbbrv, then an abbreviation of DisplayName
                    ' when there is no lookup, otherwise the lookup's AbbrvDsc.
                    result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    result = LKViewModel.AbbrvDsc
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Dim result As String = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing description is treated as "". A new unsaved record with no
                    ' description shows "Adding New Record".
                    result = CoreFunctions.IIf(Of String)(UserGroupDsc Is Nothing, "", UserGroupDsc)
                    'If it has not been initialised then call to see if we have a reasonable default  value
                    If result = "" AndAlso ItemModel Is Nothing = False AndAlso ItemModel.IsAdded() Then result = "Adding New Record"
                Else
                    result = LKViewModel.DisplayName
                End If
            End If
            Return result
        End Get
    End Property

    'Define the dependant ViewModels - these will usually be wrapped in a collection view model
    Public Property UserGroupRightViewModelCollection As UserGroupRightViewModelCollection

    Public Property CurrentUserGroupRightViewModel As UserGroupRightViewModel
        Get
            Return m_CurrentUserGroupRightViewModel
        End Get
        Set(value As UserGroupRightViewModel)
            'If the required property is not linked to the model then simply store the data in the appropriate member field
            If ChangePropertyValue(m_CurrentUserGroupRightViewModel, value) Then RaisePropertyChanged()
        End Set
    End Property
    Dim m_CurrentUserGroupRightViewModel As UserGroupRightViewModel
    ''' <summary>
    ''' Return the default size for a user group form.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is overridden below to return 1200, so in this class FormWidth
            ' is 1200 and the 800 default is not reached.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    ''' <summary>
    ''' Return the default form height for a user group form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FormHeight As Integer
        Get
            ' UserGetFormHeight is overridden below to return 700, so the 300 default is not
            ' reached in this class.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property
#Region "Lookup View Models"
    'Provide local lookup lists for common dropdown lists
    Private Property vmLK As ObservableCollection(Of ILKUserGroupViewModel)
    Public ReadOnly Property LKUserGroupViewModel As LKUserGroupViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''End of Lookup View Models
#End Region



#Region "Over-ridden functions"
    Public Sub New()

    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no ViewModel is passed, the parent record card also serves as the parent view
        ' model.
        If ViewModel Is Nothing Then
            ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        'This function defines all dependant view models within the view model.
        'As this function calls the constructor for each of the child list view models the view model is activated as it is created.
        'This ensures that all events are captured.
        'A linked table is included in a record card view model using a collection view model.
        UserGroupRightViewModelCollection = New UserGroupRightViewModelCollection(Me, ParentContainerViewModel, Me, True)
        ' Changes to the rights list reach LinkedTable_CollectionChanged only through this
        ' handler, which is hooked to the collection created just above.
        AddHandler UserGroupRightViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Dim result As Boolean = True

        ' Only the rights collection is cleared, and the result is always True.
        UserGroupRightViewModelCollection.ClearCollection()

        Return result
    End Function
    Protected Overrides Sub ClearDependencyLists()
        'This function removed all items from the child list view models - typically executed before assignment of a new model
        UserGroupRightViewModelCollection.ClearCollection()

    End Sub
    Protected Overrides Sub LoadLinkedTables()
        'Loads each of the linked tables with the corresponding model lists from the item Model.
        'As this function calls the custom constructor for each of the child list view models, the view models will be activated, hooking the events.
        If UserGroupRightViewModelCollection Is Nothing = False Then UserGroupRightViewModelCollection.LoadDependantList(ItemModel.UserGroupRightModels)

    End Sub

    Public Function AddUserGroupRight() As UserGroupRightViewModel
        ' The model row is added first, then the view model that wraps it, and Modified is set
        ' so the new right is included in the next save.
        Dim aModel = ItemModel.AddUserGroupRight()
        AddUserGroupRight = UserGroupRightViewModelCollection.Add(aModel)
        Me.Modified = True
    End Function

    Public Overrides Sub SetRecordID(ID As Guid)
        ' This goes through the UserGroup setter, so the change is recorded through
        ' PropertyModified.
        Me.UserGroup = ID
    End Sub

    ''' <summary>
    ''' This is a design-time instance built from empty models, with no server calls.
    ''' </summary>
    Public Shared ReadOnly Property UserGroupViewModel_DesignMode As UserGroupViewModel
        Get
            Dim result As New UserGroupViewModel()
            Dim aModel As New UserGroupModel()
            result.ItemModel = aModel
            Dim LkModel As New LKUserGroupModel()
            Dim LKVM As New LKUserGroupViewModel
            LKVM.LKUserGroupModel = LkModel
            result.LKViewModel = LKVM
            Return result
        End Get
    End Property

    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()

        'Any custom routines which manipulate the data model before getting the data may be placed here.
        IncludeDependantsMask = 1
    End Sub

    Public Overrides Sub AfterGetItem()
        'This is called immediately after the GetItem Is executed and the model is assigned to the viewModel. 
        UserGroupRightViewModelCollection.RaisePropertyChanged("AvailableCommands")

    End Sub

    Public Overrides Function UserGetFormWidth() As Integer
        Return 1200
    End Function
    Public Overrides Function UserGetFormHeight() As Integer
        Return 700
    End Function

#End Region

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        'Set ID - this will also clear the ItemModel if the property has changed,
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    'Retrieves the ItemModel. This only has to be defined and may contain additional code if required
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty reply is returned and ItemModel is left as it
        ' is.
        If UpdateRequired() = False Then Return New ServerReplyContext

        'Change the following to True if mutliple Lookups may be executed simultanously. (Not reccomended)
        If LookupsLoaded = 0 Then LookupsLoaded = Await LoadLookups()
        BeforeGetItem()

        Dim UserGroupProxy As New Tortenix.DataProxy.UserGroupProxy()
        ' Me.IncludeDependantsMask is 1 here whatever the caller passed, because BeforeGetItem
        ' runs after the parameter is stored and sets it to 1.
        Dim UserGroupModelReply = Await UserGroupProxy.GetUserGroupAsync(ID, Me.IncludeDependantsMask, False)

        If UserGroupModelReply.Success = True Then
            ' A successful reply without a model is turned into a failure with a not-found
            ' error, so callers need to check only Success.
            If UserGroupModelReply.Model Is Nothing Then
                UserGroupModelReply.ResultInformation = ""
                UserGroupModelReply.Success = False
                UserGroupModelReply.ErrorContext = New ErrorContext($"UserGroup with ID {ID} not found", "", "")
                Return UserGroupModelReply.ToServerReplyContext()
            End If

            'Assign the retrieved model to the ItemModel
            'Note: this will automaticall set the BaseModel
            ItemModel = UserGroupModelReply.Model
            'Assign each of the LinkedTables
            LoadLinkedTables()
            ' This runs after LoadLinkedTables, so AvailableCommands is raised with the rights
            ' list already loaded.
            AfterGetItem()

            'Force an Update of all UI Elements
            RaisePropertyChanged("")
            ' Loading resets Modified, so a freshly retrieved record starts out unmodified.
            Modified = False
        End If

        Return UserGroupModelReply.ToServerReplyContext()
    End Function


    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        ' If a lookup view model is already set, nothing is fetched and an empty reply is
        ' returned.
        If Not LKViewModel Is Nothing Then Return New ServerReplyContext
        'Get the parent item  - this is normally loaded synchronously
        Using userGroupProxy As New UserGroupProxy
            Dim userGroupLK = Await userGroupProxy.UserGroupLookupItemAsync(ID, False)
            If userGroupLK.Success = False Then Return userGroupLK

            LKViewModel = New LKUserGroupViewModel With {.LKUserGroupModel = userGroupLK.Model}
            Await LoadLookups()
            Return userGroupLK
        End Using

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        'As this returns a task, the XAML binding will receive a notification when complete
        'This must be called AFTER any child saves to ensure the IDs of embedded keys are synchronised.

        'Check to see if any data is required.
        'This is normally called automatically as part of the viewmode - but may be called explicitly.
        Dim OKToSaveReply As ServerReplyContext = OKToSave()
        If OKToSaveReply.Success = False Then Return OKToSaveReply

        ' OKToSave is checked before the screen update starts, so a rejected save returns
        ' without starting one.
        StartScreenUpdate("Updating " & DisplayName, 0)

        'Before updating usercode function allows for execution of code immediately before the updates are made.
        OKToSaveReply = Await BeforeUpdateUserCode()

        If OKToSaveReply.Success = True Then
            'Call the appropriate data proxy to update the datamodels
            Dim UserGroupProxy As New UserGroupProxy
            ' An unchanged model is not sent. The server call, the lookup refresh and
            ' AcceptAllChanges are then all skipped, and only the screen update is ended.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                ' One stage is counted for the group update, and progress is advanced after
                ' the call whether or not it succeeded.
                UpdateStages = UpdateStages + 1
                OKToSaveReply = Await UserGroupProxy.UpdateUserGroupAsync(ItemModel, False)
                UpdateProgress = UpdateProgress + 1

                If OKToSaveReply.Success = True Then
                    'Update the ViewModel with the later of the current Viewmodel or the datamodel update.
                    'The minimum code for this is an update of the LKViewModel - however other LK values with provided views may also be updated

                    Dim LKUserGroupViewModelCollection As LKUserGroupViewModelCollection = Nothing
                    ' The console's collection display is used only while it holds user group
                    ' lookups. Otherwise the collection stays Nothing and UpdateLKData writes
                    ' sync data only.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKUserGroupViewModelCollection Then LKUserGroupViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection

                    OKToSaveReply = Await AfterUpdateUserCode()
                    If OKToSaveReply.Success = True Then
                        Modified = False

                        'Update the LK collection on the current form
                        Await UpdateLKData(UserGroupProxy, LKUserGroupViewModelCollection)
                        If Not LKUserGroupViewModelCollection Is Nothing Then
                            LKUserGroupViewModelCollection.RefreshLookupList()

                            'Update the LK and Dependent lists of the user group rights.
                            Dim UserGroupRightProxy As New UserGroupRightProxy()

                            ' This walks vmFilteredList, not vmList, so only rights in the
                            ' filtered list get their lookup data refreshed. Rows without an
                            ' ItemModel are skipped.
                            For Each UserGroupRightvm In UserGroupRightViewModelCollection.vmFilteredList

                                If Not UserGroupRightvm.ItemModel Is Nothing Then Await UserGroupRightvm.UpdateLKData(UserGroupRightProxy)
                            Next

                            'Refresh the dependant list
                            UserGroupRightViewModelCollection.RefreshDependantList()
                        End If

                        'The following ensures that an updated LK view model is propagated to all parent and child views. 
                        RaisePropertyChanged(NameOf(Me.LKViewModel))
                        'Mark the metadata record as now unchanged.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            EndScreenUpdate()
        End If
        Return OKToSaveReply

    End Function

    'Update the lookup model
    'a.	Get the current lookup item
    'b.	If it exists, update it with the data from the current model - note do not use Replace data
    'c.	If it is a new item then add it to the lookuplist of the consolecontainer Collection display.
    Public Async Function UpdateLKData(UserGroupProxy As UserGroupProxy, LKUserGroupViewModelCollection As LKUserGroupViewModelCollection) As Task

        ' Added or modified records are written to sync data and then added to or merged into
        ' the console lookup list. Deleted records are removed from both. A record in neither
        ' state causes no calls.
        If ItemModel.WasAddedOrModified() Then
            ' The sync record carries only UserGroup, UserGroupDsc and Archive. No other field
            ' of the model is synchronised through this call.
            Dim SyncModel As New syncUserGroupModel()
            SyncModel.UserGroup = UserGroup
            SyncModel.UserGroupDsc = UserGroupDsc
            SyncModel.Archive = Archive
            Dim syncTable As syncUserGroupModel = SyncModel
            'Update the server

            Await UserGroupProxy.UpdateUserGroupToSyncAsync(True, syncTable, False)

            'Update the Console LK display.
            'The lookup model has been returned and should be used to:-
            '   Update the console lookup if it exists.
            '   Add it if it doesnt exist.

            If LKUserGroupViewModelCollection Is Nothing = False Then
                Dim LKUserGroupModelReply = Await UserGroupProxy.UserGroupLookupItemAsync(UserGroup, False)
                ' If the lookup fetch fails or returns no model, the console list is left as
                ' it is, although the sync data above has already been written.
                If LKUserGroupModelReply.Success = True AndAlso Not LKUserGroupModelReply.Model Is Nothing Then
                    Dim LKUserGroupModel = LKUserGroupModelReply.Model
                    ' A new record gets a fresh LK view model appended. An existing one has
                    ' its LKUserGroupModel replaced in place, so views bound to that LK view
                    ' model see the new data. If no matching item is in the list, nothing is
                    ' added.
                    If ItemModel.WasAdded() = True Then
                        'If this is a new item then add an LK view to the Lookup list
                        If LKUserGroupViewModelCollection.vmLK Is Nothing = False Then LKUserGroupViewModelCollection.vmLK.Add(New LKUserGroupViewModel With {.LKUserGroupModel = LKUserGroupModel})
                    Else
                        'Otherwise locate the existing LK item and merge the data
                        Dim LKUserGroupViewModel = LKUserGroupViewModelCollection.vmLK.Where(Function(lk) lk.ID = UserGroup).FirstOrDefault()
                        'Update the lk item in the list unless it has been archived
                        If LKUserGroupViewModel Is Nothing = False Then LKUserGroupViewModel.LKUserGroupModel = LKUserGroupModel
                    End If

                End If

            End If
        ElseIf ItemModel.WasDeleted Then
            'If this item is marked to delete make sure that it is removed from the lookup list
            Dim LKUserGroupViewModel As LKUserGroupViewModel = Nothing
            ' The console list is changed only when a collection is passed. The sync delete
            ' below runs either way.
            If LKUserGroupViewModelCollection Is Nothing = False Then
                LKUserGroupViewModel = LKUserGroupViewModelCollection.vmLK.Where(Function(lk) lk.ID = UserGroup).FirstOrDefault()
                If LKUserGroupViewModel Is Nothing = False Then
                    Dim LKUserGroupModel = LKUserGroupViewModel.LKUserGroupModel
                    LKUserGroupViewModelCollection.vmLK.Remove(LKUserGroupViewModel)
                End If
            End If
            'Sync Data is deleted whether the console is active or not.
            Await UserGroupProxy.DeleteUserGroupToSyncAsync(True, UserGroup, False)
        End If

    End Function
    ''' <summary>
    ''' This overload handles sync data only. It writes the same three fields as the other
    ''' overload and never touches a lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(UserGroupProxy As UserGroupProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim SyncModel As New syncUserGroupModel()
            SyncModel.UserGroup = UserGroup
            SyncModel.UserGroupDsc = UserGroupDsc
            SyncModel.Archive = Archive
            Dim syncTable As syncUserGroupModel = SyncModel
            'Update the server
            Await UserGroupProxy.UpdateUserGroupToSyncAsync(True, syncTable, False)
        ElseIf ItemModel.WasDeleted Then
            'If this item is marked to delete make sure that it is removed from the sync data
            Await UserGroupProxy.DeleteUserGroupToSyncAsync(True, UserGroup, False)
        End If

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Get the LKViewmodels for the properties of this viewodel 
        LookupsLoaded = True
        ' Nothing is loaded here. Setting LookupsLoaded only stops GetItem from calling this
        ' again.
        Return Await Task.FromResult(True)

    End Function

    Public Overrides Async Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)
        'Add any of your custom retention rules here

        Dim result As ServerReplyContext = Await MyBase.BeforeUpdateUserCode()
        ' This runs before the proxy update in Save, so rows marked deleted here go out in
        ' that same UpdateUserGroupAsync call.
        For Each aModel In ItemModel.UserGroupRightModels

            'Get the command item
            Dim commandItem = MenuManager.GetMenuItem(aModel.FunctionKey)

            If commandItem IsNot Nothing Then
                'set the default value of the page data to be the same as the page access. This ensures that
                'the user does not gain controlled access to page data if the data is shared by other recordsheets
                Select Case commandItem.ItemType

                    Case MenuCommandType.Form
                        ' Form commands keep a right only when read or write access is
                        ' granted. With both False the right row is marked deleted, so the
                        ' same save removes it instead of storing an empty grant.
                        If aModel.ReadAccess = False And aModel.WriteAccess = False Then aModel.MarkAllAsDeleted()

                    Case Else
                        ' Every other command type depends only on ExecuteAccess. Rights whose
                        ' FunctionKey has no menu item are left untouched.
                        If aModel.ExecuteAccess = False Then aModel.MarkAllAsDeleted()

                End Select

            End If
        Next

        Return result

    End Function

    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
        'Add any of your custom update completion rules here

        Dim result As ServerReplyContext = Await MyBase.BeforeUpdateUserCode()
        ' The rights lookup is refreshed only when the preceding call succeeded.
        If result.Success Then Me.UserGroupRightViewModelCollection.RefreshUserGroupRightsLookup()

        Return result
    End Function

    Public Overrides Async Function RecordExpanded(InternetConnection As Boolean) As Task(Of ServerReplyContext)
        ' Get the LKViewmodels for the properties of this viewodel 
        Return Await Me.UserGroupRightViewModelCollection.LoadUserGroupRightLookups(Me.ID)
    End Function

End Class
