' Base view model for one row of a list collection; most of its context comes from
' ParentListCollection. Selection is not stored on the row: IsSelected reads and writes the
' collection's default indexed property with the row as key, and RootViewModel,
' ParentUpdateableViewModel and ParentContainerViewModel return the collection's values, or
' Nothing while the row has no collection. The user-code hooks return neutral answers that
' subclasses override. The menu-bar command is built once on first read and runs
' MenuBarButtonCommandExecuteAsync, which handles three keys itself and passes any other to
' ProcessCommandAsync, using ExecutingCommand to refuse overlapping runs.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Public MustInherit Class ListItemBaseViewModel : Inherits UpdateableViewModel : Implements IListItemBaseViewModel, IDragAndDropViewModel
    Protected Sub New()
        ComplexViewModel = False
    End Sub

    Public Property ParentListCollection As IListBaseViewCollection
    Public Property Attached As Boolean = False Implements IListItemBaseViewModel.Attached

    Public Property IncludeDependantsMask As Integer Implements IListItemBaseViewModel.IncludeDependantsMask

    Public Overrides Property ComplexViewModel As Boolean = False

    Public Overridable ReadOnly Property ItemTypeTitle As String Implements IListItemBaseViewModel.ItemTypeTitle
        Get
            Return ItemTypeDsc
        End Get
    End Property

    Public Overridable ReadOnly Property ItemLoadedAndNotDeleted As Boolean Implements IListItemBaseViewModel.ItemLoadedAndNotDeleted
        Get
            ' AndAlso skips IsDeleted when no model is loaded, so an unloaded row reports False
            ' instead of failing.
            Return (Not ItemModelBase Is Nothing) AndAlso (Not ItemModelBase.IsDeleted)
        End Get
    End Property

    Public Overridable Property IsSelected As Boolean Implements IListItemBaseViewModel.IsSelected
        Get
            ' Needs ParentListCollection to be set; selection lives in the collection, so this row
            ' holds no flag of its own.
            Return ParentListCollection(Me)
        End Get
        Set
            ParentListCollection(Me) = Value
        End Set
    End Property

    Public Sub SetSelected(IsSelected As Boolean) Implements IListItemBaseViewModel.SetSelected
        ' Goes through IsSelected so that an override of that property also applies here.
        Me.IsSelected = IsSelected
    End Sub

    Public Sub ItemModified(PropertyName As String) Implements IListItemBaseViewModel.ItemModified
        ' Lets outside code raise PropertyChanged on this row for any property name.
        RaisePropertyChanged(PropertyName)
    End Sub

    Public Overridable ReadOnly Property DropItemDescription As String Implements IDragAndDropViewModel.DropItemDescription
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return ParentListCollection?.RootViewModel
        End Get
    End Property

    ' A row's parent card and container are those of the collection it belongs to.
    Public Overridable ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            Return ParentListCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public Overridable ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return ParentListCollection?.ParentContainerViewModel
        End Get
    End Property

    Public Overridable Function SetDefaults() As Boolean Implements IListItemBaseViewModel.SetDefaults
        ' No defaults are applied; True is still returned.
        Return True
    End Function

    Public Overridable Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum Implements IListItemBaseViewModel.UserCodeCheckVisibility
        ' Notspecified leaves the visibility decision to the caller.
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Function

    Public Overridable Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean Implements IListItemBaseViewModel.UserGetLabelDsc
        ' False means user code supplied no label, and FormattedValue is left unchanged.
        Return False
    End Function

    Public Overridable Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean Implements IListItemBaseViewModel.UserGetFormattedValue
        Return False
    End Function

    ''' <summary>
    ''' User code's say on a field's change: whether PropertyModified marks the item as modified.
    ''' With no user code every change does.
    ''' </summary>
    Public Overridable Function UserPropertyChanged(Of P)(PropertyName As String, OldValue As P, NewValue As P) As Boolean
        Return True
    End Function

    Public Overridable Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType) Implements IListItemBaseViewModel.GetAvailableLK
        ' Returns Nothing rather than an empty sequence, so callers must check for Nothing.
        Return Nothing
    End Function

    Private m_MenuBarButtonCommand As Object

    Public ReadOnly Property MenuBarButtonCommand As Object Implements IListItemBaseViewModel.MenuBarButtonCommand
        Get
            ' The factory is resolved only on the first read; every later read returns the same
            ' cached command.
            If m_MenuBarButtonCommand Is Nothing Then
                Dim CmdFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = CmdFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecuteAsync, AddressOf MenuBarButtonCommandCanExecute)
            End If

            Return m_MenuBarButtonCommand
        End Get
    End Property

    Private Function MenuBarButtonCommandCanExecute() As Boolean
        ' Reports False while a command is running.
        Return Not ExecutingCommand
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Clears the shared ToolBarItems list and returns it, so a row has no toolbar items.
        ToolBarItems.Clear()
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Return True
    End Function

    Public Overridable Sub ItemClicked() Implements IListItemBaseViewModel.ItemClicked

    End Sub

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' A row has nothing to load and returns an empty reply at once.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overridable Async Function MenuBarButtonCommandExecuteAsync(Param As String) As Task(Of Boolean)
        ' Started records whether this call claimed the flag; a call arriving while another runs
        ' does nothing and still returns True.
        Dim Started As Boolean = Not ExecutingCommand
        If Not ExecutingCommand Then
            ExecutingCommand = True
            Try
                ' "Exit", "EditRecord" and "ViewRecord" each clear the flag themselves; any other
                ' key, such as "ExitWindow", goes to ProcessCommandAsync, whose reply is not used
                ' here.
                Select Case Param
                    Case "Exit"
                        CloseAction?.Invoke()
                        ExecutingCommand = False
                        Exit Select

                    Case "EditRecord"
                        ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                        ExecutingCommand = False
                        Exit Select

                    Case "ViewRecord"
                        ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                        ExecutingCommand = False
                        Exit Select

                    Case Else
                        Dim RecordSavedOk = Await ProcessCommandAsync(Param)
                End Select
            Catch ex As Exception
                ' The error is shown under a caption that names the key, for example "Execute Menu
                ' Command EditRecord", and is not rethrown.
                DisplayErrorMessage("Execute Menu Command " & Param, ex.Message, True)
            End Try
        End If

        ' Only the call that set the flag clears it, after the passed-on branch and after a
        ' caught error.
        If Started Then
            ExecutingCommand = False
        End If
        ' True is returned whatever the outcome, including after an error.
        Return True
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' "ExitWindow" replies True whether or not CloseAction is set; any other key replies
        ' False.
        Select Case CStr(Param)
            Case "ExitWindow"
                If CloseAction IsNot Nothing Then
                    CloseAction.Invoke()
                    Return Await Task.FromResult(New CommandReplyContext(True))
                End If
                Return Await Task.FromResult(New CommandReplyContext(True))
            Case Else
                Return Await Task.FromResult(New CommandReplyContext(False))
        End Select
    End Function
End Class
