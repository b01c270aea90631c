Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports System.Timers

''' <summary>
''' Base for record card view models over model type T. It manages view and edit mode, the toolbar
''' and its commands, tabs, expanding and adding records, and messages from other windows. Derived
''' classes provide loading, saving and lookups through the MustOverride members.
''' </summary>
Partial Public MustInherit Class RecordCardBaseViewModel(Of T As IRecordCardBaseModel)
    Inherits UpdateableViewModel
    Implements IRecordCardBaseViewModel
    Implements IDragAndDropCollectionViewModel
    Implements IHelpPopup

    ' Each pair below is one method under its V5 name and its Async name: a card overrides one of
    ' the two, and the Async one calls the V5 one only where a card overrides that.
    Public Overridable Function LoadLookups() As Task(Of Boolean)
        Return LoadLookupsAsync()
    End Function
    Public Overridable Function LoadLookupsAsync() As Task(Of Boolean) Implements IRecordCardBaseViewModel.LoadLookupsAsync
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "LoadLookups") Then Return LoadLookups()
        Return Task.FromResult(False)
    End Function
    ''' <summary>
    ''' IncludeDependantsMask is a bit mask; each set bit asks GetItem to include one dependant
    ''' table, and 0 includes none.
    ''' </summary>
    Public Overridable Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return GetItemAsync(ID, IncludeDependantsMask)
    End Function
    Public Overridable Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.GetItemAsync
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "GetItem", GetType(Guid), GetType(Integer)) Then Return GetItem(ID, IncludeDependantsMask)
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public Overridable Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overridable Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.GetItemAsync
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "GetItem", GetType(Integer)) Then Return GetItem(IncludeDependantsMask)
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public Overridable Function GetLookupItem() As Task(Of ServerReplyContext)
        Return GetLookupItemAsync()
    End Function
    Public Overridable Function GetLookupItemAsync() As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.GetLookupItemAsync
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "GetLookupItem") Then Return GetLookupItem()
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public MustOverride Sub SetRecordID(ByVal ID As System.Guid) Implements IRecordCardBaseViewModel.SetRecordID
    Protected Overridable Async Sub LoadLinkedTables()
        Await LoadLinkedTablesAsync()
    End Sub
    Protected Overridable Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.LoadLinkedTablesAsync
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "LoadLinkedTables") Then LoadLinkedTables()
        Return Task.FromResult(New ServerReplyContext)
    End Function
    Public Overridable Function Save() As Task(Of ServerReplyContext)
        Return SaveDataAsync()
    End Function
    Public Overrides Function SaveDataAsync() As Task(Of ServerReplyContext)
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "Save") Then Return Save()
        Return MyBase.SaveDataAsync()
    End Function

    Private ExpandTimer As Timers.Timer
    Protected LookupsLoaded As Boolean
    Private m_RecordCardInitialised As Boolean = False
    Public Property RecordCardInitialised As Boolean
        Get
            Return m_RecordCardInitialised
        End Get
        Set(value As Boolean)
            ' PropertyChanged is raised only when ChangePropertyValue reports that the value
            ' changed.
            If ChangePropertyValue(m_RecordCardInitialised, value) Then
                RaisePropertyChanged("RecordCardInitialised")
            End If
        End Set
    End Property

    Public Overrides Property Modified As Boolean
        Get
            Return MyBase.Modified
        End Get
        Set(value As Boolean)
            MyBase.Modified = value
            If ParentRecordCardViewModel Is Nothing Then Exit Property
            ' Guards against a card registered as its own parent, which would otherwise call this
            ' setter on itself endlessly.
            If ParentRecordCardViewModel Is Me Then Exit Property
            ' A modified child card marks its parent card modified too, and clearing it clears the
            ' parent, so the parent's save prompt reflects the child.
            ParentRecordCardViewModel.Modified = value
        End Set
    End Property

    '7/12/17 Property allows which tables to be included by GetItem
    ''' <summary>Set the bit value corresponding with the dependant table you want included in the Get process.</summary>
    Public Property IncludeDependantsMask As Integer Implements IRecordCardBaseViewModel.IncludeDependantsMask

    Private m_MenuItem As MenuItem
    Public Property MenuItem As MenuItem Implements IRecordCardBaseViewModel.MenuItem
        Get
            Return m_MenuItem
        End Get
        Set(value As MenuItem)
            If ChangePropertyValue(m_MenuItem, value) Then
                RaisePropertyChanged("MenuItem")
            End If
        End Set
    End Property

    Private m_ViewMode As ViewModeEnum = ViewModeEnum.View
    Public Overrides Property ViewMode As ViewModeEnum
        Get
            Return m_ViewMode
        End Get
        Set
            If ChangePropertyValue(m_ViewMode, Value) Then
                ViewModeChanged()
                RaisePropertyChanged("ViewMode")
                RefreshToolBar()
                ' An empty property name signals that every property changed. ViewModeVisible,
                ' EditModeVisible and the toolbar visibility bindings raise nothing themselves and
                ' refresh only through this.
                RaisePropertyChanged("") 'property update for toolbar visibility changes
            End If
        End Set
    End Property

    Private m_ParentWindowViewModel As IContainerViewModel
    Public Property ParentContainerViewModel() As IContainerViewModel Implements IRecordCardBaseViewModel.ParentContainerViewModel
        Get
            Return m_ParentWindowViewModel
        End Get
        Set(value As IContainerViewModel)
            If ChangePropertyValue(m_ParentWindowViewModel, value) Then
                RaisePropertyChanged("ParentWindowViewModel")
            End If
        End Set
    End Property

    ' ParentUpdateableViewModel is the Xperios name of the parent card.
    Private m_ParentRecordCardViewModel As IUpdateableViewModel
    Public Property ParentUpdateableViewModel() As IUpdateableViewModel Implements IRecordCardBaseViewModel.ParentUpdateableViewModel
        Get
            Return m_ParentRecordCardViewModel
        End Get
        Set(value As IUpdateableViewModel)
            If ChangePropertyValue(m_ParentRecordCardViewModel, value) Then
                RaisePropertyChanged("ParentRecordCardViewModel")
            End If
        End Set
    End Property
    Public Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            Return TryCast(m_ParentRecordCardViewModel, IRecordCardBaseViewModel)
        End Get
        Set(value As IRecordCardBaseViewModel)
            ParentUpdateableViewModel = value
        End Set
    End Property

    Private Property IRecordCardBaseViewModel_ParentViewModel As IUpdateableViewModel Implements IRecordCardBaseViewModel.ParentViewModel
        Get
            Return ParentViewModel
        End Get
        Set(value As IUpdateableViewModel)
            ParentViewModel = value
        End Set
    End Property

    Private m_WindowIcon As String
    Public Property WindowIcon As String
        Get
            Dim IP As IconProviderBase
            ' In Visual Basic, a Nothing string compares equal to "", so an unset icon also falls
            ' back to the menu item's icon, or to "" when there is no menu item.
            If m_WindowIcon = "" Then
                If MenuItem IsNot Nothing Then
                    IP = New IconProviderBase
                    Return IP.GetIconPath(MenuItem.ItemIconName)
                Else
                    Return ""
                End If
            Else
                Return m_WindowIcon
            End If
        End Get
        Set
            If ChangePropertyValue(m_WindowIcon, Value) Then
                RaisePropertyChanged("WindowIcon")
            End If
        End Set
    End Property

    Public ReadOnly Property GetAssistance_ToolTip As String
        Get
            Return GetLanguageString("GetAssistance_ToolTip", "Get Assistance")
        End Get
    End Property
    Public ReadOnly Property Help_ToolTip As String
        Get
            Return GetLanguageString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property
    'Properties
    Public Shadows Property ItemModel As T
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As T)
            MyBase.ItemModelBase = value
            ' The base sets only Modified when the model changes, so an empty name is raised to
            ' refresh every binding on the new model.
            RaisePropertyChanged("") 'need to do this as VMbase sets only Modified property
        End Set
    End Property
    Private m_ID As System.Guid
    Public Shadows Property ID As System.Guid Implements IRecordCardBaseViewModel.ID
        Get
            Return m_ID
        End Get
        Set(value As System.Guid)
            If ChangePropertyValue(m_ID, value) Then
                RaisePropertyChanged("ID")
            End If
        End Set
    End Property

    'This is the view model for the Lookup List.  
    'It is used to show certain details e.g. Title in the dock and tab bar
    'Setting this will also set the RecordId to the lookup ID
    Private m_LKViewModel As ILKBaseViewModel
    Public Property LKViewModel As ILKBaseViewModel Implements IRecordCardBaseViewModel.LKViewModel
        Get
            Return m_LKViewModel
        End Get
        Set(value As ILKBaseViewModel)
            ' ID is synced on every assignment, even when ChangePropertyValue reports no change,
            ' so re-assigning the same lookup still realigns ID with it; assigning Nothing resets
            ' ID to Guid.Empty.
            If ChangePropertyValue(m_LKViewModel, value) Then
                RaisePropertyChanged("LKViewModel")
            End If
            If m_LKViewModel Is Nothing Then
                ID = Guid.Empty
            Else
                ID = m_LKViewModel.ID
            End If
        End Set
    End Property

    Public ReadOnly Property Archive As Boolean Implements IRecordCardBaseViewModel.Archive
        Get
            ' The loaded model's Archive flag takes precedence; before a model is loaded the
            ' lookup's flag is used, and False when neither exists.
            If Me.ItemModel Is Nothing Then
                If LKViewModel Is Nothing Then
                    Return False
                Else
                    Return LKViewModel.Archive
                End If
            Else
                Return ItemModel.Archive
            End If
        End Get
    End Property

    Private m_ExpandView As Boolean = False
    Public Property ExpandView As Boolean
        Get
            Return m_ExpandView
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ExpandView, value) Then
                ExpandedChanged()
                RaisePropertyChanged("ExpandView")
                RaisePropertyChanged("TabVisible")
                RefreshToolbar()
            End If
        End Set
    End Property

    Private m_SearchFormText_Visible As Boolean = False
    Public Property SearchFormText_Visible As Boolean
        Get
            Return m_SearchFormText_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SearchFormText_Visible, value) Then
                RaisePropertyChanged("SearchFormText_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property TabVisible As Boolean Implements IRecordCardBaseViewModel.TabVisible
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Every tab gets the archive colour from the base; a tab change re-raises this so the bound
    ''' colour re-evaluates.
    ''' </summary>
    Public ReadOnly Property TabIconColour As StandardColoursEnum Implements IRecordCardBaseViewModel.TabIconColour
        Get
            Return StandardColoursEnum.ArchiveIconColour
        End Get
    End Property

    Public Property IsSelected As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IsSelected, value) Then
                RaisePropertyChanged("IsSelected")
            End If
        End Set
    End Property
    Private m_IsSelected As Boolean

    Public ReadOnly Property AddInfoVisible As Boolean
        Get
            ' The add-info panel shows only while no record is loaded. It shows when no menu item
            ' has been assigned yet, or when the menu item is of type RecordCardAddInfo.
            If ID = Guid.Empty Then
                If MenuItem Is Nothing Then Return True 'AddNew menu not yet assigned
                If MenuItem.ItemType = MenuCommandType.RecordCardAddInfo Then Return True
                Return False
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property AddInfoMessage As String
        Get
            Return GetAddInfoMessage()
        End Get
    End Property
    ''' <summary>
    ''' Add information message to be provided when record is added
    ''' </summary>
    Public Overridable Function GetAddInfoMessage() As String
        Return GetLanguageString("AddNewRecord", "To add a new record click on the Add Record Icon")
    End Function

#Region "IHelpPopup"

    Private m_HelpPopupEnabled As Boolean = False
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_HelpPopupEnabled, value) Then
                RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property
    Public Overridable Function GetHelpText(ByVal ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return ""
    End Function
#End Region

#Region "IDragAndDropBaseViewModel"
    Private m_AllowDrag As Boolean
    Public Property AllowDrag As Boolean Implements IDragAndDropCollectionViewModel.AllowDrag
        Get
            Return m_AllowDrag
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllowDrag, value) Then
                RaisePropertyChanged("AllowDrag")
            End If
        End Set
    End Property


    Private m_DropCommandCommand As Object
    Public ReadOnly Property DropCommandCommand() As Object Implements IDragAndDropCollectionViewModel.DropCommandCommand
        Get
            Dim cmdFactory As ICommandFactory
            If m_DropCommandCommand Is Nothing Then
                ' The command is created on first access and cached, so the factory is resolved
                ' only once per view model.
                cmdFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DropCommandCommand = cmdFactory.CreateCommandInstance(AddressOf DropCommandCommandExecute, AddressOf DropCommandCommandCanExecute)
            End If
            Return m_DropCommandCommand
        End Get
    End Property

    'Implementation of DropCommand -------------------------------------
    Private Function DropCommandCommandCanExecute(ByVal Param As Object) As Boolean
        Return DropCanExecute(Param)
    End Function
    Private Async Sub DropCommandCommandExecute(ByVal Param As Object)
        Await DropExecuteAsync(Param)
    End Sub

    ''' <summary>
    ''' Basic Drop command, override this in the dervived class to extend the logic
    ''' </summary>
    Public Overridable Function DropCanExecute(ByVal DropDetail As DropDetail) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Basic Drop command, override this in the dervived class
    ''' </summary>
    Public Overridable Sub DropExecute(ByVal DropDetail As DropDetail)
    End Sub
    ''' <summary>
    ''' Xperios' name of DropExecute: a card overrides one of the two.
    ''' </summary>
    Public Overridable Async Function DropExecuteAsync(ByVal DropDetail As DropDetail) As Task
        DropExecute(DropDetail)
        Await Task.FromResult(True)
    End Function

#End Region

    Private m_MenuBarButtonCommand As Object
    Public ReadOnly Property MenuBarButtonCommand() As Object Implements IRecordCardBaseViewModel.MenuBarButtonCommand
        Get
            Dim cmdFactory As ICommandFactory
            If m_MenuBarButtonCommand Is Nothing Then
                cmdFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = cmdFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return m_MenuBarButtonCommand
        End Get
    End Property

#Region "Object Initialisation"

    Public Sub RecordCardViewModelCreate(ByVal vmLK As ILKBaseViewModel, ByVal MenuItem As MenuItem) Implements IRecordCardBaseViewModel.RecordCardViewModelCreate, IRecordCardBaseViewModel.RecordCardViewModelInitialise
        ' The lookup is set first because it fixes ID. Dependant view models are defined before
        ' InitialiseViewModel, and the toolbar is defined last.
        RecordCardInitialised = True
        LKViewModel = vmLK
        Me.MenuItem = MenuItem
        SelectedTabIndex = 0
        DefineDependantViewModels()
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' This overload leaves RecordCardInitialised, LKViewModel and ID unchanged and does not build
    ''' the toolbar.
    ''' </summary>
    Public Sub RecordCardViewModelCreate(ByVal MenuItem As MenuItem)
        Me.MenuItem = MenuItem
        SelectedTabIndex = 0
        DefineDependantViewModels()
        InitialiseViewModel()
    End Sub

    Public Sub New()
    End Sub
    Public Sub DefineInitialMenu(ByVal MenuItem As MenuItem) Implements IRecordCardBaseViewModel.DefineInitialMenu
        Me.MenuItem = MenuItem
        ' Only AddRecord is offered here; a later DefineMenuToolBar clears it along with the rest.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AddRecord",
                                    .ToolBarToolTip = GetLanguageString("AddRecord", "Add a New Record"),
                                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddRecord"),
                                    .ToolBarItemToolTipAction = Function() SetToolBarToolTip("AddRecord")})
    End Sub

    Public Overridable Sub DefineDependantViewModels() Implements IRecordCardBaseViewModel.DefineDependantViewModels
    End Sub

#End Region

    Public Overridable ReadOnly Property ItemTypeTitle As String
        Get
            Return ItemTypeDsc
        End Get
    End Property

    Public Overridable ReadOnly Property ItemTypeIconPath As String
        Get

            Return ""
        End Get
    End Property

    Public Overridable Sub BeforeGetItem()
        ' The mask is reset to 0 so each read starts with no dependant tables; overrides set the
        ' bits they need after calling this.
        IncludeDependantsMask = 0
    End Sub

    Public Overridable Sub AfterGetItem()
    End Sub

    Public Overridable Sub AfterAddItem()
    End Sub

    Protected Overridable Sub Display() Implements IRecordCardBaseViewModel.Display
    End Sub

    Protected Overridable Sub LinkedTable_CollectionChanged(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Sets the Access of Ctl for each property made visible 
    ''' Default access depends on mode ViewOnly = 0 , Edit = 1
    ''' Can be overriden in DMCardViewModel with a Select Case statement using the PropertyNames.
    ''' </summary>
    Public Overridable Function UserCodeCheckVisibility(ByVal PropertyName As String) As CheckVisibilityEnum
        Return CheckVisibilityEnum.UseAccessProperty
    End Function

    ''' <summary>
    ''' Gets a formatted value for the Item Model data property.  Can be overridden by derived classes
    ''' in order to provide custom formatting.  Overridden code should use the PropertyName value passed in
    ''' to determine the appropriate formatting.
    ''' 
    ''' returns TRUE if UserCode was called and FormattedValue is set
    '''         FALSE if the standard value should be handled.
    ''' 
    ''' </summary>
    Public Overridable Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Gets a formatted value for the Item Model data property.  Can be overridden by derived classes
    ''' in order to provide custom formatting.  Overridden code should use the PropertyName value passed in
    ''' to determine the appropriate formatting.
    ''' 
    ''' returns TRUE if UserCode was called and FormattedValue is set
    '''         FALSE if the standard value should be handled.
    ''' 
    ''' </summary>
    Public Overridable Function UserGetFormattedValue(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        Return False
    End Function

    Public Overridable Function GetTabVisible(ByVal parameter As Object) As Boolean Implements IRecordCardBaseViewModel.GetTabVisible
        Return TabVisible
    End Function
    Public Overridable Function GetTabIconColour(ByVal parameter As Object) As StandardColoursEnum Implements IRecordCardBaseViewModel.GetTabIconColour
        Return TabIconColour
    End Function

#Region "Menu Bar Items"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The list is rebuilt from scratch, so items added earlier, for example by
        ' DefineInitialMenu, are discarded.
        ToolBarItems.Clear()
        ' Each key is passed to ShowToolBarTool and SetToolBarToolTip when the toolbar is
        ' evaluated, so overrides must match these exact strings. Of the base items, only
        ' BackScreen carries its own vector ButtonPath.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "BackScreen",
                                           .ToolBarToolTip = GetLanguageString("BackScreen", "Back a Screen"),
                                           .ButtonPath = "M13.725001,8.2189779L15.310004,9.4369802 11.031797,15.000006 25.000019,15.000006 25.000019,17.000006 11.030393,17.000006 15.310004,22.564011 13.725001,23.783012 7.7389884,16.000996z M16,2C8.2799683,2 2,8.2800293 2,16 2,23.720093 8.2799683,30 16,30 23.719971,30 30,23.720093 30,16 30,8.2800293 23.719971,2 16,2z M16,0C24.836975,0 32,7.1630859 32,16 32,24.837036 24.836975,32 16,32 7.1629639,32 0,24.837036 0,16 0,7.1630859 7.1629639,0 16,0z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("BackScreen"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("BackScreen")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExitWindow",
                                           .ToolBarToolTip = GetLanguageString("ExitWindow", "Close Window"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitWindow"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExitWindow")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Popout",
                                           .ToolBarToolTip = GetLanguageString("Popout", "Pop-Out Window"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("Popout"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("Popout")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ViewRecord",
                                           .ToolBarToolTip = GetLanguageString("ViewRecord", "View Only"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ViewRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "EditRecord",
                                           .ToolBarToolTip = GetLanguageString("EditRecord", "Edit Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("EditRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AddRecord",
                                           .ToolBarToolTip = GetLanguageString("AddRecord", "Add a New Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("AddRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "SaveRecord",
                                           .ToolBarToolTip = GetLanguageString("SaveRecord", "Save Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SaveRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "SaveAndCloseRecord",
                                           .ToolBarToolTip = GetLanguageString("SaveAndCloseRecord", "Save & Close Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveAndCloseRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SaveAndCloseRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "DeleteRecord",
                                           .ToolBarToolTip = GetLanguageString("DeleteRecord", "Delete or Archive the Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("DeleteRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RestoreRecord",
                                           .ToolBarToolTip = GetLanguageString("RestoreRecord", "Restore Archived Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("RestoreRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("RestoreRecord")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "UndoRecord",
                                           .ToolBarToolTip = GetLanguageString("UndoRecord", "Undo Changes to Record"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("UndoRecord"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("UndoRecord")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "SepList",
                                            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "FilterOff",
                                           .ToolBarToolTip = GetLanguageString("FilterOff", "Show all items"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("FilterOff"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("FilterOff")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "FilterOn",
                                           .ToolBarToolTip = GetLanguageString("FilterOn", "Show filtered items"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("FilterOn"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("FilterOn")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "SelectCheckBox",
                                           .ToolBarToolTip = GetLanguageString("SelectCheckBox", "Toggle Select Items"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("SelectCheckBox"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SelectCheckBox")})

        Return ToolBarItems
    End Function

    'Be sure to add additional modes when recordcard is extended
    Public Sub DefineCommunicationTools()
        ' Appends to the existing list without clearing, so call this after DefineMenuToolBar. A
        ' second call adds the separator and SendMail again. SendMail has no tooltip action.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep3",
                                                 .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "SendMail",
                                            .ToolBarToolTip = GetLanguageString("SendMail", "Send Email to Delegate(s)"),
                                            .ToolBarItemVisibleAction = Function() ShowToolBarTool("SendMail")})

    End Sub
    ''' <summary>
    ''' Nothing by default; overrides return a tooltip for a given key.
    ''' </summary>
    Public Overridable Function SetToolBarToolTip(ToolBarItemKey As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' The card's own keys, from its state: Popout in a container not popped out yet; Add, and Edit of a
    ''' record, in view mode; View in edit mode with nothing changed; Save once changed, Undo once a stored
    ''' record is changed, Save &amp; Close where the card can close; Delete
    ''' or Restore of a stored record in edit mode, as it is archived or not; the filter, select and mail
    ''' keys as the card's Show...Tool members say. BackScreen has no handler. Nothing for any other
    ''' key, which the card's own override decides.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim Stored As Boolean = EditModeVisible AndAlso ItemModelBase IsNot Nothing AndAlso Not ItemModelBase.IsAdded
        Select Case ToolBarItemKey
            Case "Popout"
                Dim Container As IContainerViewModel = If(DisplayContainerViewModel, ParentContainerViewModel)
                Return Container IsNot Nothing AndAlso Not Container.IsPopout
            Case "BackScreen" : Return False
            Case "ExitWindow" : Return CloseAction IsNot Nothing
            Case "AddRecord" : Return ViewModeVisible
            Case "EditRecord" : Return ViewModeVisible AndAlso ItemModelBase IsNot Nothing
            Case "ViewRecord" : Return EditModeVisible AndAlso Not Modified
            Case "SaveRecord" : Return Modified
            ' Undo reads the record again, so a new record, which the server does not hold yet, has none.
            Case "UndoRecord" : Return Modified AndAlso ItemModelBase IsNot Nothing AndAlso Not ItemModelBase.IsAdded
            Case "SaveAndCloseRecord" : Return Modified AndAlso CloseAction IsNot Nothing
            Case "DeleteRecord" : Return Stored AndAlso Not Archive
            Case "RestoreRecord" : Return Stored AndAlso Archive
            Case "FilterOn" : Return ShowFilterOnTool()
            Case "FilterOff" : Return ShowFilterOffTool()
            Case "SelectCheckBox" : Return ShowSelectCheckBoxTool()
            ' V5's cards answer the mail key through ShowCommunicationTools(), Xperios' through its keyed form.
            Case "SendMail" : Return ShowCommunicationTools() OrElse ShowCommunicationTools(ToolBarItemKey)
        End Select
        Return Nothing
    End Function

    Public Overridable Overloads Function ShowCommunicationTools() As Boolean
        Return False
    End Function

    Public Overridable Function ShowFilterOnTool() As Boolean
        Return False
    End Function

    Public Overridable Function ShowFilterOffTool() As Boolean
        Return False
    End Function
    Public Overridable Function ShowSelectCheckBoxTool() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Set CheckBoxes when FilterOff or On
    ''' </summary>
    Public Overridable Sub SetFilter(ByVal Value As Boolean)
    End Sub

    ''' <summary>
    ''' When SelectCheckBox Toolbar Item clslick
    ''' </summary>
    Public Overridable Sub SelectCheckBox()
    End Sub
    Public Overridable Async Function SelectCheckBoxAsync() As Task
        SelectCheckBox()
        Await Task.FromResult(True)
    End Function
#End Region

    ''' <summary>
    ''' Called when the ExpandView Flag is changed, derived class can override for its own expand view processing
    ''' </summary>
    Protected Overridable Sub ExpandedChanged()
    End Sub
    ''' <summary>
    ''' Called from <see cref="Add"/> method prior to updating the <see cref="ItemModel"/>
    ''' Cleared down columnToID lists so that lookups array is clear ready for Save
    ''' </summary>
    Protected Overridable Function SetLookupValues() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Clears the list of dependiences for the item model, you can override this method to add any additional clearing down that you need to do
    ''' </summary>
    Protected Overridable Sub ClearDependencyLists()
    End Sub
    ''' <summary>
    ''' Called from <see cref="Add"/> method to set default values for new item model
    ''' </summary>
    Public Overridable Function SetDefaults() As Boolean
        Return True
    End Function
    Public Overridable Function SetDefaultsAsync() As Task(Of Boolean)
        Return Task.FromResult(SetDefaults())
    End Function

    'this method is used to assign any values to the columns and use the collection after a valid ID has been selected
    ''' <summary>
    ''' This method is passed the ListOfColumns for which values can be assigned from the passed LKValueViewModel.
    ''' This method is only called by the GetRecordSet and UpdateItem methods so you don't have to update values for
    ''' columns that are already updated elsewhere. 
    ''' </summary>
    Public Overridable Sub SetCalculatedLookupValues(ByVal ColumnList As String, ByVal LKBaseViewModel As Object)
        ' An empty column list is a no-op. Any columns passed here mean the derived class must
        ' override this method; the base throws to report which columns were left unset.
        If ColumnList <> "" Then
            Throw New NotImplementedException("You must implement the Overridable Sub SetCalculatedLookupValues and set values for " & ColumnList)
        End If
    End Sub


    'this method is called when the LKViewModel property has been set and changed.  It can be used in those
    'situations where you assign values to the ViewModel then need them available in the ItemModel.  This method
    'allows you to work with the values in the ViewModel then assign them to the ItemModel when the assignment is complete.
    'Also used in Update process.
    Public Overridable Sub vmLookupChanged()

    End Sub

    'this method allows the programmer to control what goes into the title list on the dock and the tab page
    Public Overridable Function GetAbbrv() As String
        Return ""   'base abbreviation is empty
    End Function

    'Following methods makes it aware how to access certain information elements
    Public Overridable Function GetDisplayName() As String
        Return ""
    End Function

    Public Overridable ReadOnly Property DisplayName As String Implements IRecordCardBaseViewModel.DisplayName
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' The view model whose rows are extracted; a card returns the list of its current tab.
    ''' </summary>
    Public Overridable ReadOnly Property ExtractableViewModel As IBaseViewModel Implements IRecordCardBaseViewModel.ExtractableViewModel
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' A card that extracts from a parent card keeps it here.
    ''' </summary>
    Public Overridable Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel) Implements IRecordCardBaseViewModel.SetParentExtractViewModel
    End Sub

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.EnsureItemLoadedAsync
        If Me.ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Return Await GetItemAsync()
    End Function

    ''' <summary>
    ''' Loads a card opened with no lookup row selected, which reads its record by its own ID.
    ''' </summary>
    Public Function LoadSelectedRecordCardAsync() As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.LoadSelectedRecordCardAsync
        Return GetItemAsync(IncludeDependantsMask)
    End Function

    ' Cards add their image managers before they call this, so their images load with the record.
    Public Overrides Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return InitialiseImagesAsync()
    End Function

    Public Overridable Function GetBusyContent() As Object
        Return Nothing
    End Function

    'override this method to retrieving your available lookups.
    Public Overridable Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        ' Returns Nothing unless overridden, so callers must handle Nothing.
        Return Nothing
    End Function

    Protected Overridable Sub LookupPopulated(ByVal LookupName As String)
    End Sub

    ''' <summary>
    ''' Expand the view , starts a timer. This is to enable some processing to be carried out before a UI update is triggered
    ''' </summary>
    Public Sub StartExpand()
        ' The 100 ms delay lets the caller finish its own processing before the expand triggers a
        ' UI update. No SynchronizingObject is set, so Elapsed and ChangeExpandMode run on a
        ' thread-pool thread.
        ExpandTimer = New Timer(100)
        ' Relaxed delegate conversion lets the parameterless ChangeExpandMode handle Elapsed.
        AddHandler ExpandTimer.Elapsed, AddressOf ChangeExpandMode
        ExpandTimer.Start()
    End Sub



#Region "Process MenuBar Commands"

    Private Async Sub MenuBarButtonCommandExecute(Param As String)
        Dim msg As ServerReplyContext
        Dim cmdMsg As CommandReplyContext
        Dim MenuCommand As String

        Try
            ' While True, MenuBarButtonCommandCanExecute returns False, so toolbar buttons are
            ' disabled until this command finishes. The reset after the Try runs on both success
            ' and caught errors.
            ExecutingCommand = True
            MenuCommand = Param

            Select Case MenuCommand
                Case "ExitWindow"
                    ' CloseAction must be assigned before the command runs; if it is Nothing, the
                    ' call throws and the Catch shows the error.
                    CloseAction.Invoke()    'Please do not use ViewCommands as they are not dynamic
                Case "EditRecord"
                    msg = Await BeforeSwitchToEditModeAsync()
                    ' The switch to edit mode happens only if BeforeSwitchToEditMode succeeds, so
                    ' overrides can refuse it.
                    If msg.Success Then ViewMode = ViewModeEnum.Edit
                Case "ViewRecord"
                    ViewMode = ViewModeEnum.View
                Case "Help"
                    DisplayMessage("Help", "Help System not implemented yet")
                Case Else
                    cmdMsg = Await ProcessCommandAsync(CObj(Param))
                    If Not cmdMsg.Success Then
                        Dim errMsg As String = cmdMsg.ErrorContext.Title
                        ' If the error carries no title, the command key is shown as the title
                        ' instead.
                        If cmdMsg.ErrorContext.Title = "" Then errMsg = Param
                        DisplayErrorMessage(errMsg, cmdMsg.ErrorContext)
                    End If
            End Select

        Catch Ex As Exception
            DisplayErrorMessage(Param, Ex)
        End Try
        ExecutingCommand = False
    End Sub
    Private Function MenuBarButtonCommandCanExecute() As Boolean
        If ExecutingCommand Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Process the specified parameter.  This is provided as an extension point so that
    ''' derived classes can process extended menu options.  
    ''' 
    ''' ProcessCommandAsync will return false if the parameter is not processed.
    ''' </summary>
    ''' <returns>True = success, False = no action</returns>
    ' The bases pass the command as an Object: a card overrides this form or the String one below.
    Public Overloads Overrides Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Return ProcessCommandAsync(CStr(Param))
    End Function
    Public Overridable Overloads Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
        ' The toolbar's record commands reach the card's own save, add and delete, under whichever
        ' of the twin names (Save/SaveDataAsync, Add/AddAsync, Delete/DeleteAsync) the card overrides.
        Select Case Param
            Case "SaveRecord", "SaveAndCloseRecord"
                Dim Reply As ServerReplyContext = Await OKToSaveAsync()
                If Reply.Success Then Reply = Await SaveDataAsync()
                ' Save & Close closes the card once its save went through.
                If Reply.Success AndAlso Param = "SaveAndCloseRecord" Then CloseAction.Invoke()
                Return Reply.ToCommandReplyContext(True)
            Case "AddRecord"
                ' A card the console shows before any row of its list is chosen has only its initial menu: it
                ' is set up as the container sets up a chosen row's card (its parts, its toolbar, its data
                ' load) first.
                If Not RecordCardInitialised Then
                    RecordCardViewModelCreate(Nothing, MenuItem)
                    Await InitialiseDataloadAsync()
                End If
                ' Add answers False where no new record was made (the user kept the changed one, or the
                ' card refused its defaults); the toolbar shows that failure.
                If Await AddAsync() Then Return New CommandReplyContext(True)
                Return New CommandReplyContext("Add New Record", New ErrorContext("The new record was not added") With {.Title = "Add New Record"})
            Case "DeleteRecord"
                Return (Await Delete(DisplayName)).ToCommandReplyContext(True)
            Case "UndoRecord"
                ' Undo drops the changes: the record is read again without asking to save them.
                Modified = False
                Return (Await Undo()).ToCommandReplyContext(True)
            Case "RestoreRecord"
                Return (Await RestoreAsync()).ToCommandReplyContext(True)
            Case "Popout"
                ' Xperios' container sets DisplayContainerViewModel on its card, V5's ParentContainerViewModel.
                Await If(DisplayContainerViewModel, ParentContainerViewModel).PopoutViewAsync(MenuItem)
                Return New CommandReplyContext(True)
            Case "FilterOn", "FilterOff"
                SetFilter(Param = "FilterOn")
                Return New CommandReplyContext(True)
            Case "SelectCheckBox"
                Await SelectCheckBoxAsync()
                Return New CommandReplyContext(True)
        End Select
        'Indicate the command has not been processed (i.e. Command not recognised)
        Await Task.FromResult(Of Boolean)(False)

        ' Any other key is left unprocessed for the card's own override to handle.
        Return New CommandReplyContext(False)
    End Function
#End Region

    Public Overridable Async Function LoadLookupsCompleted() As Task(Of Boolean)
        'Implementation of LoadLookupsCompleted moved to parent and renamed, review use for particular ViewModel
        Return Await Task.FromResult(Of Boolean)(True)
    End Function
    ' Xperios' name of LoadLookupsCompleted: a card overrides one of the two.
    Public Overridable Function LoadLookupsCompletedAsync() As Task(Of Boolean)
        Return LoadLookupsCompleted()
    End Function

    Public Overridable Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())

    End Function

    Public Overridable Async Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)
        Return Await Task.Run(Function() New ServerReplyContext())
    End Function

    ' The Xperios names of the hooks above: a card overrides one of the two names, and the Async
    ' one calls the V5 one only where a card overrides that.
    Public Overridable Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "AfterUpdateUserCode") Then Return AfterUpdateUserCode()
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        If IsOverridden(GetType(RecordCardBaseViewModel(Of T)), "BeforeUpdateUserCode") Then Return BeforeUpdateUserCode()
        Return Task.FromResult(New ServerReplyContext)
    End Function

    ' Run by a card's SaveDataAsync before and after the whole update, children included.
    Public Overridable Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        AfterGetItem()
        Return Task.FromResult(New ServerReplyContext)
    End Function

    'Allows you to stop switch to Edit Mode from happening.  If you do the call then you must upgrade the CMD parm I think.
    ''' <summary>
    ''' before switching to edit mode you'll probably want to check for Pinlock meaning it's locked to another user
    ''' </summary>
    Public Overridable Async Function BeforeSwitchToEditMode() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function
    ' Xperios' name of BeforeSwitchToEditMode: a card overrides one of the two.
    Public Overridable Function BeforeSwitchToEditModeAsync() As Task(Of ServerReplyContext)
        Return BeforeSwitchToEditMode()
    End Function

    ' A card overrides Delete or DeleteAsync.
    Protected Overridable Function Delete(ByVal RecordCardDsc As String) As Task(Of ServerReplyContext)
        Return DeleteAsync(RecordCardDsc)
    End Function
    ''' <summary>
    ''' Deletes the record, or archives it where other records use it. Without AskConfirmation the
    ''' user is not asked.
    ''' </summary>
    Public Overridable Async Function DeleteAsync(ByVal RecordCardDsc As String, Optional ByVal AskConfirmation As Boolean = True) As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.DeleteAsync
        Select Case Await CheckDelete(RecordCardDsc, AskConfirmation)
            Case DeleteOptionEnum.OKToDelete
                ItemModel.MarkAllAsDeleted()
            Case DeleteOptionEnum.OKToArchive
                ItemModel.Archive = True
            Case Else
                ' Refused, or the failed check already shown: a reply with nothing to report, as ContactViewModel's.
                Return New ServerReplyContext With {.ResultInformation = DeleteOptionEnum.RejectDelete}
        End Select
        Return Await SaveDataAsync()
    End Function

    Public Overridable Async Function Add() As Task(Of Boolean)
        Dim result As Boolean = True
        Dim oldItemModel As T = Nothing

        'Update previous window if modified.
        If UpdateRequired() Then
            'Ensure that lookup table is loaded so that we can get the description for lookup field
            Await LoadLookups()
            result = True
        Else
            Return False
        End If

        Try
            'Create a new item model and assign it to the ItemModel property.
            oldItemModel = ItemModel
            ' T needs a public parameterless constructor; otherwise CreateInstance throws and the
            ' Catch below reports it and returns False.
            ItemModel = Await Task.Run(Function() Activator.CreateInstance(GetType(T)))

            'Add Dependant ViewModels
            DefineDependantViewModels()

            'Note: the Modifies are added as these statements cause the Modified property to change on the new ItemModel.  Hence we clear this.
            'Allow user to add any column values or additional information before creating the new record -- Valuess
            'Add LinkedList processing Here, or within SetLookup Values if it means Record Card is added as a linked Record
            'Add accounting for any additional Information required any or LinkedList amendments in SetLookupValues
            If SetLookupValues() Then
                ClearDependencyLists()
                If Await SetDefaultsAsync() Then
                    ' Order matters: clearing LKViewModel also sets ID to Guid.Empty, so ID must
                    ' be taken from the new model's RecordUniqueID afterwards, not before.
                    LKViewModel = Nothing
                    ID = ItemModel.RecordUniqueID
                    ExpandView = True
                    ' Setting the defaults and lookup values marks the new model modified, so the
                    ' flag is cleared last; otherwise an untouched new record would prompt for
                    ' saving.
                    Modified = False
                Else
                    result = False
                    ' When SetDefaults or SetLookupValues declines, the previous record is put
                    ' back and Add returns False.
                    ItemModel = oldItemModel
                    Modified = False
                End If
                ' Runs whenever SetLookupValues succeeded, even if SetDefaults then declined and
                ' the old model was restored.
                AfterAddItem()
            Else
                result = False
                ItemModel = oldItemModel
                Modified = False
            End If

        Catch Ex As Exception
            DisplayErrorMessage("Add New Record", Ex.Message)
            result = False
        End Try

        Return result

    End Function

    Public Function AddAsync() As Task(Of Boolean) Implements IRecordCardBaseViewModel.AddAsync
        Return Add()
    End Function

    Public Async Function Undo() As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.UndoAsync
        'Read the record again (i.e. we get the original values).
        Dim msg As ServerReplyContext = Await GetItem()

        ' Linked tables are reloaded only when the re-read succeeded.
        If msg.Success Then LoadLinkedTables()

        Return msg

    End Function


    Public Async Function ProcessWindowMessageAsync(ByVal WindowMessage As WindowMessage) As Task Implements IRecordCardBaseViewModel.ProcessWindowMessageAsync

        Try
            Select Case WindowMessage.WindowMessageType
                Case WindowMessage.WindowMessageTypeEnum.RecordUpdated
                    If WindowMessage.MessageObjectID = ID Then
                        ' Local edits are dropped without a prompt, because the record was saved
                        ' elsewhere and is about to be re-read.
                        Modified = False
                        Await GetItem(IncludeDependantsMask)
                    End If

                Case WindowMessage.WindowMessageTypeEnum.RecordDeleted
                    If WindowMessage.MessageObjectID = ID Then
                        If WindowMessage.MessageObjectUpdatedID IsNot Nothing Then
                            'We need to move to the new record.
                            Modified = False
                            ' CType to Guid picks the (ID, mask) overload of GetItem; without it
                            ' the call could resolve to the mask-only overload.
                            Await GetItem(CType(WindowMessage.MessageObjectUpdatedID, Guid), IncludeDependantsMask) 'Added Guid for CType so that we pick up the correct GetItem() overload.
                        Else
                            'The current record has been deleted.  We should close the window.
                            DisplayMessage("Record Deleted", "The information displayed has been modified from another Window this record will therefore close.  The data will Not be saved")
                            Modified = False
                            ' The card closes through CloseAction, which must be assigned.
                            ' Modified is cleared first so closing does not prompt to save a
                            ' deleted record.
                            CloseAction.Invoke()
                        End If
                    End If

                Case WindowMessage.WindowMessageTypeEnum.ToolbarUpdate
                    RefreshToolBar()

            End Select

        Catch ex As Exception


        End Try
    End Function


    'Select which dependant data sets you want to display in card view 

    Public Async Function ExpandRecordCard() As Task(Of ServerReplyContext)
        Dim msg As ServerReplyContext
        ' Check if existing record. If not, then create it.
        If ID <> Guid.Empty OrElse MenuItem.ItemType = MenuCommandType.RecordCardAddNew Then
            msg = Await GetItem()
            ' With the connection lost, the card still expands and reports success.
            ' RecordExpanded(False) tells overrides not to read dependants from the server.
            If msg.InternetConnection = False Then
                'INTERNET CONNECTION LOST
                msg.Success = True
                ExpandView = True
                Return Await RecordExpanded(False)
            Else
                If msg.Success Then
                    ExpandView = True
                    'Read other dependencies that are required
                    Return Await RecordExpanded(True)
                Else
                    Return msg
                End If
            End If

        Else
            ' An empty ID on any other menu type returns a failed reply without a server call.
            msg = New ServerReplyContext() With {.Success = False, .ErrorContext = New ErrorContext("Record ID is Empty") With {.MethodName = "ExpandRecordCard"}}
            Return msg
        End If
    End Function

    '3/8/16 vmLk actioned here
    Public Overridable Async Function RecordExpanded(ByVal InternetConnection As Boolean) As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function


    Public Async Sub Refresh(ByVal ID As Guid) Implements IRecordCardBaseViewModel.Refresh
        'If the passed ID matches the ID of the ItemModel and the ItemModel is not modified then 
        If LKViewModel Is Nothing = False Then
            ' Only a card opened from a lookup whose ID matches reloads. The ID parameter shadows
            ' the ID property here.
            If LKViewModel.ID = ID Then
                Await GetItem()
            End If
        End If
    End Sub

    Private Async Sub ChangeExpandMode()
        Dim msgContext As ServerReplyContext
        Try
            ' Stopping first makes the 100 ms timer fire only once; without it ChangeExpandMode
            ' would rerun on every interval.
            ExpandTimer.Stop()
            If ID = Guid.Empty Then
                ' Nothing is expanded for an empty ID unless the menu item adds a new record, so
                ' MenuItem must be set before the timer fires.
                If MenuItem.ItemType <> MenuCommandType.RecordCardAddNew Then
                    Return
                End If
            End If
            msgContext = Await ExpandRecordCard()
            If msgContext.Success = False Then
                ' A failed expand is reported with its error message.
                DisplayErrorMessage("Expand Record", msgContext.ErrorContext.Message)

            End If
        Catch ex As Exception
            DisplayErrorMessage("Expand Record", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Takes an archived record out of the archive.
    ''' </summary>
    Protected Async Function Restore() As Task(Of ServerReplyContext)
        ItemModel.Archive = False
        Return Await SaveDataAsync()
    End Function
    Public Function RestoreAsync() As Task(Of ServerReplyContext) Implements IRecordCardBaseViewModel.RestoreAsync
        Return Restore()
    End Function

    Private Async Function CheckDelete(ByVal RecordCardDescription As String, Optional ByVal AskConfirmation As Boolean = True) As Task(Of DeleteOptionEnum)

        'Checks for links to record and deletes or shows a message
        ' V5's cards (049, Tortenix.ViewModels) check through V5's proxy (045), Xperios' (013) through 039's.
        Dim msg As ServerObjectReplyContext(Of String)
        If Me.GetType().Namespace = "Tortenix.ViewModels" Then
            Dim ida As New SQLManagerProxy
            msg = Await ida.CheckDeleteAllowedAsync(ItemModel.RecordTypeTable, ItemModel.RecordUniqueID, ItemModel.RecordTypeDependents, False)
        Else
            msg = Await New Global.Tortenix.Xperios.DataProxy.SQLManagerProxy().CheckDeleteAllowedAsync(ItemModel.RecordTypeTable, ItemModel.RecordUniqueID, ItemModel.RecordTypeDependents)
        End If
        Dim Response As Boolean
        Dim ArchiveResponse As Boolean

        If msg.Success Then
            ' An empty reply means no other table refers to the record, so a plain delete is
            ' offered.
            If msg.ReplyObject.ToString = "" Then
                'Not set in other tables
                Response = Not AskConfirmation OrElse Question("Delete Record", "Delete " & RecordCardDescription & "?")
                Select Case Response
                    Case True
                        Return DeleteOptionEnum.OKToDelete 'Delete within RecordCard Not LookupCard
                    Case False
                        Return DeleteOptionEnum.RejectDelete
                End Select

            Else
                'Already set
                If ItemModel.Archive Then
                    'Already archived.  Cannot archive it
                    DisplayMessage("Delete Record", "You cannot delete the Archived " & RecordCardDescription & " as it is used elsewhere")
                    Return DeleteOptionEnum.RejectDelete
                Else
                    ArchiveResponse = Not AskConfirmation OrElse Question("Archive Record", "You cannot delete " & RecordCardDescription & " as it is used elsewhere. Would you like to archive it instead?")
                    Select Case ArchiveResponse
                        Case True
                            Return DeleteOptionEnum.OKToArchive
                        Case False
                            Return DeleteOptionEnum.RejectDelete
                    End Select
                End If

            End If

        Else
            ' If the reference check fails, nothing is deleted; the failure is shown and the
            ' request rejected.
            DisplayErrorMessage("Could not Check Delete", msg.ErrorContext)
            Return DeleteOptionEnum.RejectDelete
        End If

    End Function

End Class
