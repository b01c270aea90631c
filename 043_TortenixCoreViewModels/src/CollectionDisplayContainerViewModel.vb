Public Class CollectionDisplayContainerViewModel
    Inherits BaseViewModel
    Implements IContainerViewModel

    Sub New()
        ContainerID = Guid.NewGuid
    End Sub

    Private _ContainerID As Guid
    Public Property ContainerID As Guid Implements IContainerViewModel.ContainerID
        Get
            Return _ContainerID
        End Get
        Set(ByVal value As Guid)
            _ContainerID = value
        End Set
    End Property

    Private _LKViewModelCollection As ILKBaseViewModelCollection
    Public Property LKViewModelCollection As ILKBaseViewModelCollection Implements IContainerViewModel.LKViewModelCollection
        Get
            Return _LKViewModelCollection
        End Get
        Set(ByVal value As ILKBaseViewModelCollection)
            _LKViewModelCollection = value
        End Set
    End Property

    Private _DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel
    Public Property DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel Implements IContainerViewModel.DisplayPanelCollectionViewModel
        Get
            Return _DisplayPanelCollectionViewModel
        End Get
        Set(ByVal value As DisplayPanelCollectionViewModel)
            _DisplayPanelCollectionViewModel = value
        End Set
    End Property

    Private _MenuItem As MenuItem
    Public Property MenuItem As MenuItem Implements IContainerViewModel.MenuItem
        Get
            Return _MenuItem
        End Get
        Set(ByVal value As MenuItem)
            _MenuItem = value
        End Set
    End Property

    Public ReadOnly Property RecordCardViewModel As IRecordCardBaseViewModel Implements IContainerViewModel.RecordCardViewModel
        Get
            ' Only panel 0 counts as the record card; any other view model there gives Nothing.
            If DisplayPanelCollectionViewModel.PanelCnt = 0 Then
                Return Nothing
            ElseIf GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.GetPanel(0).ViewModel.GetType) Then
                Return DisplayPanelCollectionViewModel.GetPanel(0).ViewModel
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RecordCardContainerViewVisible As Boolean
        Get
            If RecordCardViewModel Is Nothing Then
                Return False
            ElseIf RecordCardViewModel.ID = Guid.Empty Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Sub Closing() Implements IContainerViewModel.Closing
        For Each p As DisplayPanelViewModel In Me.DisplayPanelCollectionViewModel.Panels
            ' View models that are not IBaseViewModel get no closing notice.
            If GetType(IBaseViewModel).IsAssignableFrom(p.ViewModel.GetType) Then
                CType(p.ViewModel, IBaseViewModel).ContainerClosing()
            End If
        Next
    End Sub

    Async Function SelectRecordCardAsync() As Task(Of ServerReplyContext)
        ' Reuse the open card when panel 0 already holds a record card bound to the current LK
        ' model's ID; the empty reply means nothing was reloaded.
        If Not (RecordCardViewModel Is Nothing OrElse RecordCardViewModel.LKViewModel Is Nothing OrElse RecordCardViewModel.LKViewModel.ID <> Me.LKViewModelCollection.CurrentLKModel.ID) Then
            Return New ServerReplyContext
        End If

        Dim recordCard As IRecordCardBaseViewModel = Me.MenuItem.GetViewModel
        recordCard.ParentUpdateableViewModel = Nothing
        recordCard.ParentContainerViewModel = Me
        recordCard.RecordCardViewModelCreate(Me.LKViewModelCollection.CurrentLKModel, Me.MenuItem)
        recordCard.ItemTypeDsc = Me.MenuItem.FullDesc
        ' The new card replaces the panel set before its data loads, so it is the panel 0 that
        ' RecordCardViewModel returns.
        Me.DisplayPanelCollectionViewModel.Reset(recordCard)
        recordCard.RefreshToolBar(True)
        Return Await recordCard.LoadSelectedRecordCardAsync
    End Function

    ''' <summary>
    ''' V5's name for SelectRecordCardAsync. Its callers pass False and get the same reuse of an
    ''' open card bound to the current lookup row.
    ''' </summary>
    Public Function SelectRecordCard(Reload As Boolean) As Task(Of ServerReplyContext)
        Return SelectRecordCardAsync()
    End Function

    ''' <summary>
    ''' V5's synchronous check before the list or menu moves on: each updateable panel asks its
    ''' own UpdateRequired, and the first refusal returns False.
    ''' </summary>
    Public Function UpdateRequired() As Boolean
        If DisplayPanelCollectionViewModel Is Nothing Then Return True
        For Each d As DisplayPanelViewModel In DisplayPanelCollectionViewModel.Panels
            If TypeOf d.ViewModel Is UpdateableViewModel Then
                If Not CType(d.ViewModel, UpdateableViewModel).UpdateRequired() Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Starts a session for each panel, keyed by the container's menu item where the panel was
    ''' added without a key of its own.
    ''' </summary>
    Public Sub StartSession()
        If DisplayPanelCollectionViewModel Is Nothing Then Return
        For Each p As DisplayPanelViewModel In DisplayPanelCollectionViewModel.Panels
            If String.IsNullOrEmpty(p.MenuItemKey) AndAlso MenuItem IsNot Nothing Then p.MenuItemKey = MenuItem.ItemKey
            p.StartSession()
        Next
    End Sub

    Public Sub EndSession()
        If DisplayPanelCollectionViewModel IsNot Nothing Then DisplayPanelCollectionViewModel.EndAllSessions()
    End Sub

    Async Function CloseRecordCardAsync() As Task(Of Boolean)
        ' With no record card there is nothing unsaved, so closing may go ahead.
        If Me.RecordCardViewModel Is Nothing Then Return True

        Return Await Me.RecordCardViewModel.UpdateRequiredAsync
    End Function

    Async Function UpdateRequiredAsync() As Task(Of Boolean) Implements IContainerViewModel.UpdateRequiredAsync
        ' Panels are asked in order, and the first refusal returns False at once, so later panels
        ' are not asked and keep their Modified flags.
        For Each d As DisplayPanelViewModel In Me.DisplayPanelCollectionViewModel.Panels
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(d.ViewModel.GetType) Then
                Dim r As IRecordCardBaseViewModel = d.ViewModel
                If Not Await r.UpdateRequiredAsync() Then Return False
                ' The flag is cleared only after this panel confirms or saves.
                r.Modified = False
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(d.ViewModel.GetType) Then
                Dim dlg As IDialogViewModel = d.ViewModel
                If Not Await dlg.UpdateRequiredAsync Then Return False
                dlg.Modified = False
            End If
        Next

        Return True
    End Function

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
            If DisplayPanelCollectionViewModel Is Nothing OrElse DisplayPanelCollectionViewModel.PanelCnt = 0 Then Return Nothing
            Return DisplayPanelCollectionViewModel.PrimaryPanel
        End Get
        Set(value As IDisplayPanelViewModel)
            If DisplayPanelCollectionViewModel Is Nothing Then DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel
            DisplayPanelCollectionViewModel.Clear()
            If value IsNot Nothing Then DisplayPanelCollectionViewModel.AddPanel(CType(value, DisplayPanelViewModel))
            RaisePropertyChanged()
            RaisePropertyChanged(NameOf(ChildViewModel))
        End Set
    End Property

    Public ReadOnly Property ChildViewModel As IUpdateableViewModel Implements IContainerViewModel.ChildViewModel
        Get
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
                If LKViewModelCollection IsNot Nothing Then
                    LKViewModelCollection.LookupOpacity = If(value, 0.25D, 1D)
                ElseIf TaskViewModelCollection IsNot Nothing Then
                    TaskViewModelCollection.Opacity = If(value, 0.25D, 1D)
                End If
            End If
        End Set
    End Property

    Public Sub HideFlyInPanel() Implements IContainerViewModel.HideFlyInPanel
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
        Dim NewContainerViewModel As New CollectionDisplayContainerViewModel With {
            .MainDisplayPanel = FlyinPanel,
            .IsPopout = True
        }

        FlyinPanelShow = False
        FlyinPanel = Nothing

        ' The moved view model now opens and closes through its new container.
        NewContainerViewModel.ChildViewModel.SetDisplayContainerViewModel(NewContainerViewModel)

        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewContainerViewModel)
        NewContainerViewModel.ChildViewModel.ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

    ''' <summary>
    ''' Moves everything shown here, the panels with their sessions and the fly-in, into a new
    ''' popout window; this container is left with an empty panel set.
    ''' </summary>
    Public Function PopoutViewAsync(MenuItem As MenuItem) As Task Implements IContainerViewModel.PopoutViewAsync
        Dim NewContainerViewModel As New CollectionDisplayContainerViewModel With {
            .MenuItem = MenuItem,
            .LKViewModelCollection = LKViewModelCollection,
            .DisplayPanelCollectionViewModel = DisplayPanelCollectionViewModel,
            .FlyinPanel = FlyinPanel,
            .IsPopout = True
        }

        FlyinPanelShow = False
        FlyinPanel = Nothing
        DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel

        For Each p As DisplayPanelViewModel In NewContainerViewModel.DisplayPanelCollectionViewModel.Panels
            If p.ViewModel IsNot Nothing Then p.ViewModel.SetDisplayContainerViewModel(NewContainerViewModel)
        Next

        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewContainerViewModel)
        NewContainerViewModel.ChildViewModel?.ToolbarCoordinator.RefreshToolbarOnce()
        Return Task.CompletedTask
    End Function

End Class
