''' <summary>
''' Hosts what one window shows. A panel collection supplies the main panel, and through it the
''' child view model, the title and the icon. An optional fly-in panel dims the list behind it while
''' shown. The popout methods move content into a fresh container that is handed to the IViewLoader
''' resolved from the Bootstrapper. Title and WindowIcon are chosen by the primary panel's view
''' model type, record card first and dialog second. Closing and UpdateRequiredAsync walk the panels
''' in order, and each instance gets a new ContainerID when constructed.
''' </summary>
Public Class SingleDisplayContainerViewModel
    Inherits BaseViewModel
    Implements IContainerViewModel

    Public Property ContainerID As System.Guid Implements IContainerViewModel.ContainerID
        Get
            Return _ContainerID
        End Get
        Set(value As System.Guid)
            _ContainerID = value
        End Set
    End Property
    Private _ContainerID As Guid

    Public Property DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel Implements IContainerViewModel.DisplayPanelCollectionViewModel
        Get
            Return _DisplayPanelCollectionViewModel
        End Get
        Set(value As DisplayPanelCollectionViewModel)
            _DisplayPanelCollectionViewModel = value
        End Set
    End Property
    Private _DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel

    Public Property LKViewModelCollection As ILKBaseViewModelCollection Implements IContainerViewModel.LKViewModelCollection
        Get
            Return _LKViewModelCollection
        End Get
        Set(value As ILKBaseViewModelCollection)
            _LKViewModelCollection = value
        End Set
    End Property
    Private _LKViewModelCollection As ILKBaseViewModelCollection

    Public Property MenuItem As MenuItem Implements IContainerViewModel.MenuItem
        Get
            Return _MenuItem
        End Get
        Set(value As MenuItem)
            _MenuItem = value
        End Set
    End Property
    Private _MenuItem As MenuItem

    Public ReadOnly Property Title As String
        Get
            ' The getter dereferences DisplayPanelCollectionViewModel, its PrimaryPanel and that
            ' panel's ViewModel directly, so all three must be set. A record card gives
            ' ItemTypeDsc; a dialog gives its menu item's FullDesc, or DialogName when it has no
            ' menu item; anything else gives an empty string.
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IRecordCardBaseViewModel).ItemTypeDsc
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                If CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem IsNot Nothing Then
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem.FullDesc
                Else
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.DialogName
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property WindowIcon As String
        Get
            ' Mirrors Title. A record card gives its menu item's ItemIconName, which is Nothing
            ' when it has no menu item. A dialog gives the menu item's icon name, falling back to
            ' IconPath.
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IRecordCardBaseViewModel)?.MenuItem?.ItemIconName
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                If CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem IsNot Nothing Then
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem?.ItemIconName
                Else
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.IconPath
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    Public Sub Closing() Implements IContainerViewModel.Closing
        ' Only view models implementing IBaseViewModel get ContainerClosing; other panels are
        ' passed over silently.
        For Each ViewModel In DisplayPanelCollectionViewModel.Panels()
            If GetType(IBaseViewModel).IsAssignableFrom(ViewModel.ViewModel.GetType) Then
                CType(ViewModel.ViewModel, IBaseViewModel).ContainerClosing()
            End If
        Next
    End Sub

    Public Async Function UpdateRequiredAsync() As Task(Of Boolean) Implements IContainerViewModel.UpdateRequiredAsync

        ' Record cards are asked in panel order, and the first False ends the loop and returns
        ' False. Example: panels A and B are cards and A answers True while B answers False. A has
        ' Modified reset, the method returns False, and any card after B is never asked. Non-card
        ' panels are skipped, and an empty panel set returns True.
        For Each ViewModel In DisplayPanelCollectionViewModel.Panels()
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(ViewModel.ViewModel.GetType) Then
                If Await CType(ViewModel.ViewModel, IRecordCardBaseViewModel).UpdateRequiredAsync() = False Then Return False
                CType(ViewModel.ViewModel, IRecordCardBaseViewModel).Modified = False
            End If
        Next

        Return True
    End Function

    Public Sub New()
        ' A fresh Guid per instance, so a popout container never shares its ID with the container
        ' it came from.
        ContainerID = Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' The task list this container shows, when it shows one.
    ''' </summary>
    Public Property TaskViewModelCollection As ITaskViewModelCollection Implements IContainerViewModel.TaskViewModelCollection

    ''' <summary>
    ''' The primary panel of the panel collection, Nothing while it holds none. Setting it
    ''' replaces the panel set with the panel given.
    ''' </summary>
    Public Property MainDisplayPanel As IDisplayPanelViewModel Implements IContainerViewModel.MainDisplayPanel
        Get
            ' PanelCnt is checked before PrimaryPanel is read, so a missing or empty collection
            ' yields Nothing.
            If DisplayPanelCollectionViewModel Is Nothing OrElse DisplayPanelCollectionViewModel.PanelCnt = 0 Then Return Nothing
            Return DisplayPanelCollectionViewModel.PrimaryPanel
        End Get
        Set(value As IDisplayPanelViewModel)
            ' The collection is created on first use. After Clear and AddPanel it holds at most
            ' one panel. CType throws InvalidCastException for any IDisplayPanelViewModel that is
            ' not a DisplayPanelViewModel.
            If DisplayPanelCollectionViewModel Is Nothing Then DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel
            DisplayPanelCollectionViewModel.Clear()
            If value IsNot Nothing Then DisplayPanelCollectionViewModel.AddPanel(CType(value, DisplayPanelViewModel))
            RaisePropertyChanged()
            ' ChildViewModel is computed from MainDisplayPanel, so bindings to it must be told as
            ' well.
            RaisePropertyChanged(NameOf(ChildViewModel))
        End Set
    End Property

    Public ReadOnly Property RecordCardViewModel As IRecordCardBaseViewModel Implements IContainerViewModel.RecordCardViewModel
        Get
            ' TryCast gives Nothing both when there is no child and when the child is not a record
            ' card.
            Return TryCast(ChildViewModel, IRecordCardBaseViewModel)
        End Get
    End Property

    Public ReadOnly Property ChildViewModel As IUpdateableViewModel Implements IContainerViewModel.ChildViewModel
        Get
            ' The null-conditional makes this Nothing while the panel collection is missing or
            ' empty.
            Return MainDisplayPanel?.ViewModel
        End Get
    End Property

    Private m_FlyinPanel As IDisplayPanelViewModel
    Public Property FlyinPanel As IDisplayPanelViewModel Implements IContainerViewModel.FlyinPanel
        Get
            Return m_FlyinPanel
        End Get
        Set(value As IDisplayPanelViewModel)
            If ChangePropertyValue(m_FlyinPanel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_FlyinPanelShow As Boolean
    ''' <summary>
    ''' While the fly-in shows, the list behind it is dimmed to 0.25 opacity; it is restored to 1
    ''' when the fly-in hides. The lookup collection is used in preference to the task collection.
    ''' </summary>
    Public Property FlyinPanelShow As Boolean Implements IContainerViewModel.FlyinPanelShow
        Get
            Return m_FlyinPanelShow
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FlyinPanelShow, value) Then
                RaisePropertyChanged()
                ' If neither collection is set, only the FlyinPanelShow change itself is raised.
                If LKViewModelCollection IsNot Nothing Then
                    LKViewModelCollection.LookupOpacity = If(value, 0.25D, 1D)
                ElseIf TaskViewModelCollection IsNot Nothing Then
                    TaskViewModelCollection.Opacity = If(value, 0.25D, 1D)
                End If
            End If
        End Set
    End Property

    Public Sub HideFlyInPanel() Implements IContainerViewModel.HideFlyInPanel
        ' Going through the setter restores the list's opacity and raises the change; FlyinPanel
        ' itself is kept and can be shown again.
        FlyinPanelShow = False
    End Sub

    Public Property PopupDisplayViewModel As Object Implements IContainerViewModel.PopupDisplayViewModel

    Private m_IsPopout As Boolean
    Public Property IsPopout As Boolean Implements IContainerViewModel.IsPopout
        Get
            Return m_IsPopout
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IsPopout, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fly-in goes first; then each panel's details are cleared while its view model is still
    ''' attached, and its session ends before the view model is dropped. The panels stay in place.
    ''' </summary>
    Public Sub Clear() Implements IContainerViewModel.Clear
        FlyinPanel = Nothing
        FlyinPanelShow = False
        If DisplayPanelCollectionViewModel Is Nothing Then Return
        For Each p As DisplayPanelViewModel In DisplayPanelCollectionViewModel.Panels
            ' A panel without a view model still has EndSession called.
            If p.ViewModel IsNot Nothing Then p.ViewModel.ClearDetails()
            p.EndSession()
            p.ViewModel = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Moves the fly-in panel into a new top-level container. This container loses its fly-in but
    ''' keeps its panels.
    ''' </summary>
    Public Sub PopoutFlyout() Implements IContainerViewModel.PopoutFlyout
        ' Assigning MainDisplayPanel in the initializer builds the new container's collection with
        ' the fly-in as its only panel. The steps below read ChildViewModel without a check, so a
        ' fly-in with a view model must be present.
        Dim NewContainerViewModel As New SingleDisplayContainerViewModel With {
            .MainDisplayPanel = FlyinPanel,
            .IsPopout = True
        }

        ' Hiding first restores this container's list opacity before the fly-in reference is
        ' dropped.
        FlyinPanelShow = False
        FlyinPanel = Nothing

        ' The moved view model now opens and closes through its new container.
        NewContainerViewModel.ChildViewModel.SetDisplayContainerViewModel(NewContainerViewModel)

        ' The window receives the container already wired to its view model, and the toolbar is
        ' refreshed once after the window is opened.
        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewContainerViewModel)
        NewContainerViewModel.ChildViewModel.ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

    ''' <summary>
    ''' Moves everything shown here, the panels with their sessions and the fly-in, into a new
    ''' popout window; this container is left with an empty panel set.
    ''' </summary>
    Public Function PopoutViewAsync(MenuItem As MenuItem) As Task Implements IContainerViewModel.PopoutViewAsync
        ' The new container takes this one's panel collection, LK collection and fly-in.
        ' LKViewModelCollection is interface-typed, so both containers now refer to the same
        ' collection object. FlyinPanelShow is not carried over, so the fly-in starts hidden in
        ' the popout.
        Dim NewContainerViewModel As New SingleDisplayContainerViewModel With {
            .MenuItem = MenuItem,
            .LKViewModelCollection = LKViewModelCollection,
            .DisplayPanelCollectionViewModel = DisplayPanelCollectionViewModel,
            .FlyinPanel = FlyinPanel,
            .IsPopout = True
        }

        FlyinPanelShow = False
        FlyinPanel = Nothing
        ' The collection is replaced rather than cleared, because the old object now belongs to
        ' the popout, and clearing it would empty that window too.
        DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel

        For Each p As DisplayPanelViewModel In NewContainerViewModel.DisplayPanelCollectionViewModel.Panels
            ' Each moved view model is rebound so that its later opening and closing goes through
            ' the popout container.
            If p.ViewModel IsNot Nothing Then p.ViewModel.SetDisplayContainerViewModel(NewContainerViewModel)
        Next

        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewContainerViewModel)
        ' The null-conditional lets an empty panel set through, where PopoutFlyout assumes a child
        ' is present.
        NewContainerViewModel.ChildViewModel?.ToolbarCoordinator.RefreshToolbarOnce()
        ' All the work above runs synchronously, so an already completed task satisfies the async
        ' interface.
        Return Task.CompletedTask
    End Function

End Class
