Imports Tortenix.Xperios.Core

''' <summary>
''' Base for editable screens. It tracks the record's change state and drives busy display,
''' toolbar refreshes, view and edit mode, and save or undo prompts. Derived screens supply
''' their toolbar and command handling.
''' </summary>
Partial Public MustInherit Class UpdateableViewModel
    Inherits UpdateableBaseViewModel
    Implements IUpdateableViewModel


    Private _previousCallList As List(Of String) = New List(Of String)()

    Private _displayPanelViewModel As IDisplayPanelViewModel

    Protected Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    Private _ignoreNextScrollChanged As Boolean = False

    ''' <summary>
    ''' Shows or hides the console's lookup panel; the console (013's ConsoleViewModel.SetLookupVisibility)
    ''' is set here by the program that holds it.
    ''' </summary>
    Public Shared Property ConsoleLookupVisibilityAction As Action(Of Boolean)

#Region " Modified Base "

    Private m_IsOverflowing As Boolean
    Public Property IsOverflowing As Boolean Implements IUpdateableViewModel.IsOverflowing
        Get
            Return m_IsOverflowing
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_IsOverflowing, value) Then
                Me.RaisePropertyChanged("IsOverflowing")
                If DisplayContainerViewModel IsNot Nothing AndAlso Not DisplayContainerViewModel.IsPopout Then
                    If Me.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing AndAlso DisplayContainerViewModel.LKViewModelCollection.EmbeddedInConsole Then
                        ' _ignoreNextScrollChanged is never reset in this class. Console
                        ' lookup visibility is therefore set at most once per instance, on the
                        ' first overflow change.
                        If Not _ignoreNextScrollChanged Then
                            _ignoreNextScrollChanged = True
                            ConsoleLookupVisibilityAction?.Invoke(Not value)
                        End If

                    End If
                End If
            End If
        End Set
    End Property

    Private m_ParentViewModel As IUpdateableViewModel
    Public Property ParentViewModel As IUpdateableViewModel Implements IUpdateableViewModel.ParentViewModel
        Get
            Return m_ParentViewModel
        End Get
        Set(value As IUpdateableViewModel)
            If Me.ChangePropertyValue(Of IUpdateableViewModel)(m_ParentViewModel, value) Then
                Me.RaisePropertyChanged("ParentViewModel")
            End If
        End Set
    End Property

    Private m_RootViewModel As IUpdateableViewModel
    Public Overridable ReadOnly Property RootViewModel As IUpdateableViewModel Implements IUpdateableViewModel.RootViewModel
        Get
            Return m_RootViewModel
        End Get
    End Property

    Private m_DisplayContainerViewModel As IContainerViewModel
    Public ReadOnly Property DisplayContainerViewModel As IContainerViewModel Implements IUpdateableViewModel.DisplayContainerViewModel
        Get
            ' Every view model below a root reads the container from the root. A value set
            ' through SetDisplayContainerViewModel on a child is ignored while a different
            ' root is set.
            If Me.RootViewModel IsNot Nothing AndAlso Me IsNot Me.RootViewModel Then
                Return Me.RootViewModel.DisplayContainerViewModel
            Else
                Return m_DisplayContainerViewModel
            End If
        End Get
    End Property


#End Region

#Region " Toolbar Properties"


    Public ReadOnly Property DisplayPanelViewModel As IDisplayPanelViewModel Implements IUpdateableViewModel.DisplayPanelViewModel
        Get
            ' A panel set directly on this view model wins over the root's panel; a root (its own
            ' root, as a dialog or a card is made) has only its own.
            If Me._displayPanelViewModel IsNot Nothing OrElse RootViewModel Is Me Then Return Me._displayPanelViewModel
            Return RootViewModel?.DisplayPanelViewModel
        End Get
    End Property

    Public ReadOnly Property ToolbarCoordinator As ToolbarRefreshCoordinator Implements IUpdateableViewModel.ToolbarCoordinator
        Get
            ' Returns Nothing when no display panel is reachable.
            Return Me.DisplayPanelViewModel?.ToolbarCoordinator
        End Get
    End Property


#End Region

#Region " Title Properties "

    Private m_DialogHeader_Visible As Boolean

    Private m_DialogName As String

    Private m_IconPath As String


#End Region

    Public Sub SetDisplayContainerViewModel(ByVal DisplayContainerViewModel As IContainerViewModel) Implements IUpdateableViewModel.SetDisplayContainerViewModel
        m_DisplayContainerViewModel = DisplayContainerViewModel
        RaisePropertyChanged("DisplayContainerViewModel")
    End Sub

    Public Sub SetRootViewModel(ByVal RootViewModel As IUpdateableViewModel) Implements IUpdateableViewModel.SetRootViewModel
        m_RootViewModel = RootViewModel
        RaisePropertyChanged("RootViewModel")
    End Sub
    Public Sub SetDisplayPanelViewModel(DisplayPanelViewModel As IDisplayPanelViewModel) Implements IUpdateableViewModel.SetDisplayPanelViewModel
        _displayPanelViewModel = DisplayPanelViewModel
    End Sub


#End Region

#Region " Functions and Procedures "

#Region " Save Methods and Modified Methods "

    Public Overridable Function SaveDataAsync() As Task(Of ServerReplyContext) Implements IUpdateableViewModel.SaveDataAsync

        Return Task.FromResult(New ServerReplyContext)

    End Function

    Public Overridable Function OKToExitAsync() As Task(Of Boolean) Implements IUpdateableViewModel.OKToExitAsync

        Return Task.FromResult(True)

    End Function

    Public Overridable Function OKToSaveAsync() As Task(Of ServerReplyContext) Implements IUpdateableViewModel.OKToSaveAsync

        Return Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' OldValue is passed through unchanged. With SetModified False, listeners are still
    ''' notified but the record stays unmodified.
    ''' </summary>
    Public Overridable Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional SetModified As Boolean = True) Implements IUpdateableViewModel.PropertyModified

        If SetModified Then
            Me.Modified = True
        End If
        RaisePropertyValueChanged(PropertyName)

    End Sub

    Public Overridable Sub AfterViewModeChanged() Implements IUpdateableViewModel.AfterViewModeChanged

    End Sub


    Protected Overridable Sub RefreshVisibility()


    End Sub

    Protected Overridable Sub UserRefreshVisibility()


    End Sub

#End Region
#Region " Modified Notifications "

    Private m_HtmlEditorIsVisible As Boolean = True
    Public Property HtmlEditorIsVisible As Boolean
        Get
            Return m_HtmlEditorIsVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_HtmlEditorIsVisible, value) Then
                RaisePropertyChanged("HtmlEditorIsVisible")
            End If
        End Set
    End Property


#End Region

#Region " Focus "

#End Region

#Region " Busy Indicator "


#End Region


    ''' <summary>
    ''' These members are Private and reachable only through IUpdateableViewModel.
    ''' </summary>
    Private Sub InvokeStartScreenUpdate(Optional ByVal BusyContent As String = "Updating", Optional UpdateStages As Integer = 0) Implements IUpdateableViewModel.InvokeStartScreenUpdate
        ' InvokeUI is used so callers on any thread can start the update.
        Bootstrapper.PlatformHelper.InvokeUI(Sub() Me.StartScreenUpdate(BusyContent, UpdateStages))
    End Sub


    Private Sub InvokeEndScreenUpdate() Implements IUpdateableViewModel.InvokeEndScreenUpdate
        ' Post queues the end asynchronously, so the busy state may still be set when this
        ' method returns.
        Bootstrapper.UIThread_Context.Post(AddressOf EndScreenUpdate, Nothing)
    End Sub


    Public Function ConfirmUndo() As Boolean Implements IUpdateableViewModel.ConfirmUndo

        ' An unmodified view model returns True without asking. Answering Yes only clears the
        ' flag, and reverting the data is left to the caller.
        If Me.Modified Then

            Select Case Question("The undo will return the " & Me.ItemTypeDsc & " record to the previous state ", "Would you like to continue?", True)

                Case 1
                    Me.Modified = False
                    Return True
                Case 0
                    ' Do nothing
                    Return False
                Case Else
                    Return False
            End Select
        Else
            Return True
        End If

    End Function

#Region " Tab functionality "


#End Region

    Dim _LastRefresh As DateTime
    Private Property LastRefresh As DateTime
        Get
            Return _LastRefresh
        End Get
        Set(value As DateTime)
            _LastRefresh = value
        End Set
    End Property

    Public Overridable Sub RefreshToolBar() Implements IUpdateableViewModel.RefreshToolBar, ICommonViewModel.RefreshToolBar
        ' Local time of the most recent refresh.
        LastRefresh = Date.Now

        ' Enumerates a copy, so item callbacks that change ToolBarItems do not break the loop.
        ' A failure in one item is reported and the rest are still processed.
        For Each TbI In ToolBarItems.ToList
            Try
                TbI.SetVisibility()
            Catch ex As Exception
                UpdateableViewModel.DisplayErrorMessage("ToolBarItem.SetVisibility", TbI.ToolBarItemKey, True)
            End Try
            Try
                TbI.SetTooltip()
            Catch ex As Exception
                UpdateableViewModel.DisplayErrorMessage("ToolBarItem.SetTooltip", TbI.ToolBarItemKey, True)
            End Try
        Next

        ' This must follow the per-item SetVisibility calls, because it reads their results.
        Me.HideToolBarSeparators()

        ' Records the coordinator's call list as it stood after this refresh; a card in no display
        ' panel (the manager's registration cards) has no coordinator.
        _previousCallList = ToolbarCoordinator?.CallList

    End Sub

    ''' <summary>
    ''' Each separator heads the group after it and is shown only if at least one visible item
    ''' follows before the next separator or the end. For example, [SepA, hidden, SepB, visible]
    ''' hides SepA and shows SepB. Items before the first separator are never affected.
    ''' </summary>
    Public Overridable Overloads Sub HideToolBarSeparators()

        Dim PreviousSeparatorToolBarItem As ToolBarItem = Nothing
        Dim SeparatorAction As Boolean = False
        For Each TbI In Me.ToolBarItems
            If TbI.ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator Then
                If PreviousSeparatorToolBarItem IsNot Nothing Then PreviousSeparatorToolBarItem.ToolBarItemVisible = SeparatorAction
                PreviousSeparatorToolBarItem = TbI
                SeparatorAction = False
            Else
                If TbI.ToolBarItemVisible Then SeparatorAction = True
            End If
        Next
        If PreviousSeparatorToolBarItem IsNot Nothing Then PreviousSeparatorToolBarItem.ToolBarItemVisible = SeparatorAction

    End Sub

#Region " TEXT_CHANGED_COMMAND "
    Private m_TextChangedCommand As Object
#End Region

    Public Shared Async Function WithScreenUpdateAsync(Of T)(ByVal owner As IUpdateableViewModel, ByVal BusyContent As String, ByVal UpdateStages As Integer, ByVal operation As Func(Of Task(Of T))) As Task(Of T)
        ' Using disposes the screen update even when the operation throws, so the busy state
        ' is not left on.
        Using New UnitOfScreenUpdate(owner, BusyContent, UpdateStages, 2)
            Return Await operation()
        End Using
    End Function

    Public Overridable Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        Me.ToolbarCoordinator.RefreshToolbarInline()
        Await Task.CompletedTask

    End Function

#End Region


End Class
