' Supplies the shared base for dialog view models. It builds the standard toolbar (pop-out, exit,
' save, select), decides when each tool is visible, and routes toolbar presses through a guarded
' command into ProcessCommandAsync. Commands are created lazily from a factory resolved through
' the Bootstrapper and cached in fields. The ExecutingCommand flag is shared by the menu command's
' can-execute test and its execute method, so a second press cannot start while one is running;
' OKToExitAsync reads the same flag to decide how to save. Subclasses override the virtual members
' to add help text, list loading, drop handling and extra commands.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.Models

Public MustInherit Class DialogViewModel
    Inherits UpdateableViewModel
    Implements IDialogViewModel
    Implements IHelpPopup


    ''' <summary>
    ''' Defaults to True, so the "Help" button is answered here with a message instead of being
    ''' passed to ProcessCommandAsync.
    ''' </summary>
    Private m_UseStandardMenuActions As Boolean = True
    Private m_MenuItem As MenuItem
    Private m_SaveAction As Action
    ''' <summary>
    ''' Defaults to False. When set, the dialog shows the SelectItem tool instead of SaveRecord, and
    ''' OKToExitAsync discards changes without asking.
    ''' </summary>
    Private m_UseAsSelectionDialog As Boolean = False
    ''' <summary>
    ''' Holds the command object once it is built, so the factory runs only on the first read of
    ''' MenuBarButtonCommand.
    ''' </summary>
    Private m_MenuBarButtonCommand As Object
    Private m_AllowDrag As Boolean
    Private m_DropCommandCommand As Object

    ''' <summary>
    ''' The owning container, so the dialog can tell it to close.
    ''' </summary>
    Public Property ParentContainerViewModel As IContainerViewModel Implements IDialogViewModel.ParentContainerViewModel

    Public Property UseStandardMenuActions As Boolean Implements IDialogViewModel.UseStandardMenuActions
        Get
            Return Me.m_UseStandardMenuActions
        End Get
        Set(ByVal value As Boolean)
            ' The notification is gated on ChangePropertyValue returning True, so PropertyChanged
            ' is raised here only for a real change.
            If (Me.ChangePropertyValue(Of Boolean)(Me.m_UseStandardMenuActions, value, "")) Then
                Me.RaisePropertyChanged("UseStandardMenuActions")
            End If
        End Set
    End Property

    Public Property MenuItem As MenuItem Implements IDialogViewModel.MenuItem
        Get
            Return Me.m_MenuItem
        End Get
        Set(ByVal value As MenuItem)
            If (Me.ChangePropertyValue(Of MenuItem)(Me.m_MenuItem, value, "")) Then
                Me.RaisePropertyChanged("MenuItem")
            End If
        End Set
    End Property

    Public ReadOnly Property GetAssistance_ToolTip As String
        Get
            ' Looks the tooltip text up by key through TortenixLanguage and passes "Get
            ' Assistance" with the key.
            Return TortenixLanguage.GetLanguageString("GetAssistance_ToolTip", "Get Assistance")
        End Get
    End Property

    ''' <summary>
    ''' Raises no change notification. The SaveRecord and SelectItem tools still react because their
    ''' visibility lambdas read SaveAction each time they are evaluated.
    ''' </summary>
    Public Property SaveAction As Action Implements IDialogViewModel.SaveAction
        Get
            Return m_SaveAction
        End Get
        Set(ByVal value As Action)
            m_SaveAction = value
        End Set
    End Property

    Public Property UseAsSelectionDialog As Boolean Implements IDialogViewModel.UseAsSelectionDialog
        Get
            Return Me.m_UseAsSelectionDialog
        End Get
        Set(ByVal value As Boolean)
            If (Me.ChangePropertyValue(Of Boolean)(Me.m_UseAsSelectionDialog, value, "")) Then
                Me.RaisePropertyChanged("UseAsSelectionDialog")
            End If
        End Set
    End Property

    Public Overridable ReadOnly Property MenuBarButtonCommand As Object Implements IDialogViewModel.MenuBarButtonCommand
        Get
            If (Me.m_MenuBarButtonCommand Is Nothing) Then
                ' The factory pairs MenuBarButtonCommandExecuteAsync with
                ' MenuBarButtonCommandCanExecute, so the button is disabled while ExecutingCommand
                ' is set.
                Dim iCommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                Me.m_MenuBarButtonCommand = iCommandFactory.CreateCommandInstance(AddressOf Me.MenuBarButtonCommandExecuteAsync, AddressOf Me.MenuBarButtonCommandCanExecute)
            End If
            Return Me.m_MenuBarButtonCommand
        End Get
    End Property

    Protected Function MenuBarButtonCommandCanExecute() As Boolean
        ' ExecutingCommand is set and cleared by MenuBarButtonCommandExecuteAsync, which keeps the
        ' button unavailable for the whole run of a command.
        If (Me.ExecutingCommand) Then
            Return False
        End If
        Return True
    End Function


    Public Overridable ReadOnly Property DropItemDescription As String Implements IDragAndDropViewModel.DropItemDescription
        Get
            ' Fixed text. Subclasses override it to describe what is being dragged.
            Return "Dragging Item"
        End Get
    End Property

    Public Property AllowDrag As Boolean Implements IDragAndDropCollectionViewModel.AllowDrag
        Get
            Return Me.m_AllowDrag
        End Get
        Set(ByVal value As Boolean)
            If (Me.ChangePropertyValue(Of Boolean)(Me.m_AllowDrag, value, "")) Then
                Me.RaisePropertyChanged("AllowDrag")
            End If
        End Set
    End Property

    Public ReadOnly Property DropCommandCommand As Object Implements IDragAndDropCollectionViewModel.DropCommandCommand
        Get
            If (Me.m_DropCommandCommand Is Nothing) Then
                Dim iCommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                ' The can-execute test takes the drop parameter, so it is wrapped as a Func(Of
                ' Object, Boolean). DropCommandCanExecute then casts that parameter to DropDetail.
                Me.m_DropCommandCommand = iCommandFactory.CreateCommandInstance(AddressOf Me.DropCommandExecuteAsync, New Func(Of Object, Boolean)(AddressOf Me.DropCommandCanExecute))
            End If
            Return Me.m_DropCommandCommand
        End Get
    End Property

    Private Function DropCommandCanExecute(Param As Object) As Boolean
        ' CType passes Nothing through as Nothing but throws for an object that is not a
        ' DropDetail.
        Return Me.DropCanExecute(CType(Param, DropDetail))
    End Function

    ''' <summary>
    ''' Accepts every drop unless a subclass narrows it.
    ''' </summary>
    Public Overridable Function DropCanExecute(DropDetail As DropDetail) As Boolean
        Return True
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Clearing first keeps repeated calls from InitialiseViewModel from adding the four tools
        ' twice.
        Me.ToolBarItems.Clear()
        ' Each visibility lambda runs later, each time the toolbar is evaluated. Only Popout gets
        ' a tooltip action, which routes through SetToolBarToolTip.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Popout", .ToolBarToolTip = "Pop-Out Window", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Popout"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("Popout")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = "Exit Window", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ExitWindow")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveRecord", .ToolBarToolTip = "Apply Changes", .ButtonPath = "CheckDialog", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SaveRecord")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SelectItem", .ToolBarToolTip = "SelectItem", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SelectItem")})

        Return ToolBarItems
    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Show Standard Tools based on Activity and Current State,
        ' Override to Change

        Select Case ToolBarItemKey
            ' Example: with Modified True and UseAsSelectionDialog False, SaveRecord returns True
            ' and SelectItem returns False. Setting UseAsSelectionDialog swaps the two tools.
            Case "SaveRecord"
                Return Me.Modified AndAlso Not UseAsSelectionDialog
            Case "SelectItem"
                Return Not SaveAction Is Nothing AndAlso UseAsSelectionDialog
            Case "ExitWindow"
                ' Exit shows when a CloseAction exists or when the view is popped out.
                Return Not Me.CloseAction Is Nothing OrElse DisplayContainerViewModel.IsPopout
            Case "Popout"
                ' Hides the Pop-Out tool when the view is already popped out or is shown in the
                ' fly-in panel.
                Return Not (DisplayContainerViewModel.IsPopout Or DisplayContainerViewModel.FlyinPanelShow)
        End Select

        ' Keys outside the four standard tools yield Nothing, which is neither True nor False.
        Return Nothing

    End Function

    ''' <summary>
    ''' Returning Nothing leaves the Popout tool's fixed tooltip in place. Overrides can return
    ''' dynamic text.
    ''' </summary>
    Protected Overridable Function SetToolBarToolTip(ToolBarItemKey As String) As String
        Return Nothing
    End Function


    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()

        ' Clearing Modified before the toolbar is built makes the SaveRecord tool start hidden.
        Me.Modified = False
        Me.SelectedTabIndex = 0

        Me.DefineMenuToolBar()

    End Sub

    Public Overridable Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return ""
    End Function

    Private m_HelpPopupEnabled As Boolean = False
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return Me.m_HelpPopupEnabled
        End Get
        Set(ByVal value As Boolean)
            If (Me.ChangePropertyValue(Of Boolean)(Me.m_HelpPopupEnabled, value, "")) Then
                Me.RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns no list by default. Dialogs that offer a list override this and use Param to choose
    ''' it.
    ''' </summary>
    Public Overridable Function InitialiseList(Param As String) As ILKBaseViewModelCollection Implements IDialogViewModel.InitialiseList
        Return Nothing
    End Function

    Public Overridable Async Function MenuBarButtonCommandExecuteAsync(Param As String) As Task(Of Boolean)
        ' A press that arrives while a command runs is ignored, but True is still returned.
        If Not Me.ExecutingCommand Then
            Me.ExecutingCommand = True
            ' With standard actions only "Help" is intercepted. Every other key, and every key
            ' when standard actions are off, goes to ProcessCommandAsync.
            If (Me.UseStandardMenuActions) Then
                Select Case Param
                    Case "Help"
                        BaseViewModel.DisplayMessage("Help", "Help System not implemented yet")
                    Case Else
                        Try
                            Await Me.ProcessCommandAsync(Param)
                        Catch ex As Exception
                            ' Catching here instead of letting the exception propagate lets the
                            ' flag reset below always run. Without it, the button would stay
                            ' disabled.
                            DisplayErrorMessage($"Process Menu Request {Param}", ex, True)
                        End Try
                End Select
            Else
                Try
                    Await Me.ProcessCommandAsync(Param)
                Catch ex As Exception
                    DisplayErrorMessage($"Process Menu Request {Param}", ex, True)
                End Try
            End If
            Me.ExecutingCommand = False
        End If
        Return True
    End Function

    Private Async Function DropCommandExecuteAsync(Param As Object) As Task(Of Boolean)
        ' The parameter is cast to DropDetail the same way as in DropCommandCanExecute.
        Return Await Me.DropExecuteAsync(CType(Param, DropDetail))
    End Function

    Public Overridable Async Function DropExecuteAsync(DropDetail As DropDetail) As Task(Of Boolean)
        ' Reports success without doing anything. Subclasses override it to act on the dropped
        ' item.
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' The drop command's work (DropExecuteAsync), as the drag-and-drop interface calls it.
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_DropExecuteAsync(DropDetail As DropDetail) As Task Implements IDragAndDropCollectionViewModel.DropExecuteAsync
        ' Returns the Task(Of Boolean) from DropExecuteAsync, typed as the plain Task the
        ' interface expects.
        Return DropExecuteAsync(DropDetail)
    End Function

    ''' <summary>
    ''' A dialog holds no record of its own to load.
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IDragAndDropCollectionViewModel.EnsureItemLoadedAsync
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim ReplyContext As ServerReplyContext

        ' Param is cast to String, so a non-string parameter makes CType throw before any case is
        ' chosen.
        Select Case CType(Param, String)
            Case "ExitWindow"
                ' Without a CloseAction the error is shown, yet the reply still reports True.
                If (Me.CloseAction Is Nothing) Then
                    BaseViewModel.DisplayErrorMessage("Execute Menu", "Using Standard Menu Actions but no Close Action Defined", True)
                    Return New CommandReplyContext(True)
                End If
                ' OKToExitAsync may ask the user and save first. A False result keeps the dialog
                ' open.
                If (Await Me.OKToExitAsync) Then
                    Me.CloseAction.Invoke()
                End If

            Case "SaveRecord"
                ' No SaveAction gives a False reply. An unmodified record falls through and gives
                ' True without saving.
                If (Me.SaveAction Is Nothing) Then
                    Return New CommandReplyContext(False)
                End If
                If (Me.Modified) Then
                    ' OKToSaveAsync validates before saving. On failure its ErrorContext is shown
                    ' and SaveAction is not run.
                    ReplyContext = Await Me.OKToSaveAsync()
                    If (ReplyContext.Success) Then
                        Me.SaveAction.Invoke()
                    Else
                        BaseViewModel.DisplayErrorMessage("Save", ReplyContext.ErrorContext, True, Nothing)
                    End If
                End If

            Case "SelectItem"
                If (Me.SaveAction Is Nothing) Then
                    Return New CommandReplyContext(False)
                End If
                ' Unlike SaveRecord, selection runs whether or not anything was modified.
                ReplyContext = Await Me.OKToSaveAsync()
                If (ReplyContext.Success) Then
                    Me.SaveAction.Invoke()
                Else
                    BaseViewModel.DisplayErrorMessage("Select Item", ReplyContext.ErrorContext, True, Nothing)
                End If

            Case "Popout"
                ' Passes MenuItem so the container knows which view to pop out.
                Await MyBase.DisplayContainerViewModel.PopoutViewAsync(Me.MenuItem)

            Case Else
                ' Unrecognised commands give a False reply, so subclasses can tell that the base
                ' did not handle the command.
                Return Await Task.FromResult(New CommandReplyContext(False))

        End Select


        Return New CommandReplyContext(True)
    End Function

    Public Overrides Async Function OKToExitAsync() As Task(Of Boolean)
        ' Selection dialogs never prompt. Pending changes are dropped by clearing Modified, and
        ' the exit is allowed.
        If (Me.UseAsSelectionDialog) Then
            If (Me.Modified) Then
                Me.Modified = False
            End If
            Return True
        End If
        Dim reply As Integer
        If (Me.Modified) Then
            ' The answer decides the outcome: -1 keeps the dialog open, 1 validates and saves, and
            ' any other value discards the changes.
            reply = Question("Exit Dialog", "Would you like to save changes?", True)
            If (reply = -1) Then
                Return False
            End If
            If (reply = 1) Then
                Dim RepplyContext As ServerReplyContext = Await Me.OKToSaveAsync()

                If RepplyContext.Success Then
                    ' Reached from the Exit command, ExecutingCommand is already set and the
                    ' guarded call would skip the save, so the save runs directly.
                    If Me.ExecutingCommand Then
                        Await Me.ProcessCommandAsync("SaveRecord")
                    Else
                        Await MenuBarButtonCommandExecuteAsync("SaveRecord")
                    End If
                    Return True
                Else
                    ' A failed validation blocks the exit and shows the reason from the reply.
                    DisplayErrorMessage("OK to Exit", RepplyContext.ErrorContext, True, Nothing)
                    '  Something has gone wrong - cannot close the dialog, cannot use, cannot win.
                    Return False
                End If

            Else
                ' Clearing Modified means the discarded changes no longer count as unsaved edits.
                Me.Modified = False
                Return True
            End If
        End If
        Return True

    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' Has nothing to load by default and returns a new reply with no data.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' A count of one with a maximum of one lets a single load hold the lock at a time.
    ''' </summary>
    Private ReadOnly m_LoadInTurnLock As New System.Threading.SemaphoreSlim(1, 1)
    ''' <summary>
    ''' Starts a load without waiting for it. Loads started this way run one after another on the
    ''' calling context, so the rows of two loads are never mixed, and their exceptions are raised
    ''' there.
    ''' </summary>
    Protected Async Sub RunLoadInTurn(Load As Func(Of Task))
        ' Each caller waits here asynchronously until the previous load has released the lock.
        Await m_LoadInTurnLock.WaitAsync()
        Try
            Await Load()
        Finally
            ' Releasing in Finally frees the next load even when this one throws.
            m_LoadInTurnLock.Release()
        End Try
    End Sub

End Class
