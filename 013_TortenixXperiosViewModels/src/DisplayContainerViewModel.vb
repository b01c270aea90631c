Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Do we really want these being called ViewModels?   Maybe the view model display panels should be rolled
''' in here.
''' 
''' </summary>


Public Class DisplayContainerViewModel
    Inherits BaseViewModel
    Implements IContainerViewModel

    Public Sub New()
        MyBase.New()
        ' Each container gets its own identity when it is created, so a main panel moved into a
        ' new container is identified by the new container's ID.
        ContainerID = Guid.NewGuid
    End Sub

    Public Property LKViewModelCollection As ILKBaseViewModelCollection Implements IContainerViewModel.LKViewModelCollection
    Public Property TaskViewModelCollection As ITaskViewModelCollection Implements IContainerViewModel.TaskViewModelCollection
    Public Property DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel Implements IContainerViewModel.DisplayPanelCollectionViewModel
    ''' <summary>
    ''' Provide convenience access used by the XperiosView to control the visibility of the RC Card
    ''' </summary>
    Public ReadOnly Property RecordCardViewModel As IRecordCardBaseViewModel Implements IContainerViewModel.RecordCardViewModel
        Get
            ' Returns Nothing when there is no main panel or its view model is not a record card,
            ' for example a dialog or report.
            Return TryCast(MainDisplayPanel?.ViewModel, IRecordCardBaseViewModel)
        End Get
    End Property

    Public ReadOnly Property RecordCardContainerViewVisible As Boolean
        ''' <summary>
        ''' This is the clever bit that has worked correctly many a time and oft in the past but has never worked once since 
        ''' circa 2022 in this refactored environment.  Annoying bugger.   Not sure the code looks right in any case.  
        ''' Need to rip the code back to basics and revisit. (Set Window RC Card by LKModel)
        ''' </summary>
        Get
            ' Containers not opened from a record card menu item always show the container; only
            ' RecordCard and SingleRecordCard items can hide it.
            If MenuItem Is Nothing OrElse Not (MenuItem.ItemType = MenuCommandType.RecordCard OrElse MenuItem.ItemType = MenuCommandType.SingleRecordCard) Then
                Return True
            Else
                ' We need to work out if we should look at the Record Card Container if not TabView or if it is a LookupRowModel then we should use that
                ' to set the visibility of the RC_Container.  If it is an LKRECORDCARD_ then no viewmodel is created, so pick up the RC4Type

                If RecordCardViewModel Is Nothing Then
                    ' A record card menu item whose record card view model has not been set yet
                    ' keeps the container hidden.
                    Return False
                End If

                If MenuItem.ItemType = MenuCommandType.SingleRecordCard Then
                    ' A single record card stays hidden until an item model is loaded. A plain
                    ' RecordCard item is visible as soon as its view model exists.
                    Return RecordCardViewModel.ItemModelBase IsNot Nothing
                Else
                    Return True
                End If

            End If
        End Get
    End Property

    Public Property ContainerID As Guid Implements IContainerViewModel.ContainerID
    Public Property MenuItem As MenuItem Implements IContainerViewModel.MenuItem

    Public ReadOnly Property ChildViewModel As IUpdateableViewModel Implements IContainerViewModel.ChildViewModel
        Get
            Return MainDisplayPanel?.ViewModel
        End Get
    End Property
    ''' <summary>
    ''' Defines the title of the Container Window
    ''' </summary>

    Public ReadOnly Property Title As String
        Get
            ' The record card test comes before the dialog test, so a view model implementing both
            ' takes its title from ItemTypeDsc. With no ChildViewModel the title is empty.
            If ChildViewModel Is Nothing Then Return ""
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(ChildViewModel.GetType()) Then
                Return CType(ChildViewModel, IRecordCardBaseViewModel).ItemTypeDsc
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(ChildViewModel.GetType()) Then
                ' Use the Menu FullDesc if there is a Menu item otherwise use the DialogName
                If CType(ChildViewModel, IDialogViewModel)?.MenuItem IsNot Nothing Then
                    Return CType(ChildViewModel, IDialogViewModel)?.MenuItem.FullDesc
                Else
                    Return CType(ChildViewModel, IDialogViewModel)?.DialogName
                End If
            Else
                Return ""
            End If

        End Get
    End Property
    ''' <summary>
    ''' Defines the Window Icon of the Container Windown
    ''' </summary>
    Public ReadOnly Property WindowIcon As String
        Get
            ' Uses the same type order as Title, so the icon and the title always come from the
            ' same branch.
            If ChildViewModel Is Nothing Then Return ""
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(ChildViewModel.GetType()) Then
                Return CType(ChildViewModel, IRecordCardBaseViewModel)?.MenuItem?.ItemIconName
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(ChildViewModel.GetType()) Then
                ' Use the Menu icon if there is a Menu item otherwise use the IconPath
                If CType(ChildViewModel, IDialogViewModel)?.MenuItem IsNot Nothing Then
                    Return CType(ChildViewModel, IDialogViewModel)?.MenuItem?.ItemIconName
                Else
                    Return CType(ChildViewModel, IDialogViewModel)?.IconPath
                End If
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The control panel used to display content
    ''' </summary>
    Private m_MainDisplayPanel As IDisplayPanelViewModel
    Public Property MainDisplayPanel As IDisplayPanelViewModel Implements IContainerViewModel.MainDisplayPanel
        Set(value As IDisplayPanelViewModel)
            ' Notifications are raised only when ChangePropertyValue reports a change, so
            ' assigning the same panel again does not refresh visibility.
            If ChangePropertyValue(m_MainDisplayPanel, value) Then
                RaisePropertyChanged()
                ' We need to raise the RC_Container visibility as this may have changed
                RaisePropertyChanged(NameOf(RecordCardContainerViewVisible))
            End If
        End Set
        Get
            Return m_MainDisplayPanel
        End Get
    End Property

    ''' <summary>
    ''' Used to support the pop-out menu option as new windows are un-parented so pop out as TopMost and move to where they want it.
    ''' </summary>
    Private m_FlyinPanel As IDisplayPanelViewModel
    Public Property FlyinPanel As IDisplayPanelViewModel Implements IContainerViewModel.FlyinPanel
        Set(value As IDisplayPanelViewModel)
            If ChangePropertyValue(m_FlyinPanel, value) Then
                RaisePropertyChanged()
            End If
        End Set
        Get
            Return m_FlyinPanel
        End Get
    End Property
    Private m_FlyinPanelShow As Boolean
    Public Property FlyinPanelShow As Boolean Implements IContainerViewModel.FlyinPanelShow
        Set(value As Boolean)
            If ChangePropertyValue(m_FlyinPanelShow, value) Then
                RaisePropertyChanged()
                ' MainDisplayPanel is read without a null check, so it must be set whenever this
                ' value actually changes. While the fly-in shows, the list behind it is dimmed to
                ' 0.25 opacity and is restored to 1 when it hides. The lookup collection is used
                ' in preference to the task collection.
                If MainDisplayPanel.ViewModel IsNot Nothing AndAlso
                    MainDisplayPanel.ViewModel.DisplayContainerViewModel IsNot Nothing Then
                    If MainDisplayPanel.ViewModel.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing Then
                        If value Then
                            MainDisplayPanel.ViewModel.DisplayContainerViewModel.LKViewModelCollection.LookupOpacity = 0.25D
                        Else
                            MainDisplayPanel.ViewModel.DisplayContainerViewModel.LKViewModelCollection.LookupOpacity = 1
                        End If
                    ElseIf MainDisplayPanel.ViewModel.DisplayContainerViewModel.TaskViewModelCollection IsNot Nothing Then
                        If value Then
                            MainDisplayPanel.ViewModel.DisplayContainerViewModel.TaskViewModelCollection.Opacity = 0.25D
                        Else
                            MainDisplayPanel.ViewModel.DisplayContainerViewModel.TaskViewModelCollection.Opacity = 1
                        End If
                    End If
                End If
            End If
        End Set
        Get
            Return m_FlyinPanelShow
        End Get
    End Property

    Public Sub HideFlyInPanel() Implements IContainerViewModel.HideFlyInPanel
        FlyinPanelShow = False
    End Sub

    Public Property PopupDisplayViewModel As Object Implements IContainerViewModel.PopupDisplayViewModel

    Private m_IsPopout As Boolean
    Public Property IsPopout As Boolean Implements IContainerViewModel.IsPopout
        Set(value As Boolean)
            If ChangePropertyValue(m_IsPopout, value) Then
                RaisePropertyChanged()
            End If
        End Set
        Get
            Return m_IsPopout
        End Get
    End Property

    Public Sub Closing() Implements IContainerViewModel.Closing
        ' Does nothing without a main panel view model.
        ChildViewModel?.ContainerClosing()
    End Sub
    ''' <summary>
    ''' The order matters. The fly-in goes first, then the details are cleared while the view model
    ''' is still attached, and the session ends before the view model is dropped. The panel object
    ''' itself stays in place.
    ''' </summary>
    Public Sub Clear() Implements IContainerViewModel.Clear
        FlyinPanel = Nothing
        FlyinPanelShow = False
        If MainDisplayPanel IsNot Nothing Then
            If MainDisplayPanel.ViewModel IsNot Nothing Then
                MainDisplayPanel.ViewModel.ClearDetails()
            End If
            MainDisplayPanel.EndSession()
            MainDisplayPanel.ViewModel = Nothing
        End If
    End Sub


    Public Sub SetMainPanel(View As IDisplayPanelChild, ViewModel As IUpdateableViewModel, MenuItemKey As String)
        ' Clearing first ends the previous panel's session before the new panel starts one.
        Clear()
        View.SetDataContext(ViewModel)
        MainDisplayPanel = New DisplayPanelViewModel With {.View = View, .ViewModel = ViewModel, .MenuItemKey = MenuItemKey}
        ' The session is started after the panel is built, so it is keyed by the new MenuItemKey.
        MainDisplayPanel.StartSession()
    End Sub

    Public Sub SetMainPanelAsReport(View As Object, ViewModel As IReportBaseViewModel, MenuItemKey As String)
        Clear()
        MainDisplayPanel = New DisplayPanelViewModel With {.View = View, .ReportViewModel = ViewModel, .MenuItemKey = MenuItemKey}
        ' A report panel leaves ViewModel unset, so no toolbar coordinator or panel back-reference
        ' is created for it.
        CType(MainDisplayPanel.View, IDisplayPanelChild).SetDataContext(ViewModel)
        MainDisplayPanel.StartSession()
    End Sub

    ''' <summary>
    ''' Moves the fly-in panel, with its session, into a new top-level container. This container
    ''' loses its fly-in but keeps its main panel.
    ''' </summary>
    Public Sub PopoutFlyout() Implements IContainerViewModel.PopoutFlyout
        Dim NewDisplayContainerViewModel As New DisplayContainerViewModel
        With NewDisplayContainerViewModel
            .MainDisplayPanel = FlyinPanel
            .FlyinPanel = Nothing
            .FlyinPanelShow = False
            .IsPopout = True
        End With

        FlyinPanelShow = False
        FlyinPanel = Nothing

        ' Change the FlyInPanel.ViewModel container so that Open/Close can work for Group document type items
        ' this needs to be done to allow the correct container to open/close.  Oct 2023
        NewDisplayContainerViewModel.MainDisplayPanel.ViewModel.SetDisplayContainerViewModel(NewDisplayContainerViewModel)

        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewDisplayContainerViewModel)
        ' The toolbar is refreshed only after the window has been created for the moved view
        ' model.
        NewDisplayContainerViewModel.ChildViewModel.ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

    ''' <summary>
    ''' True means the caller may proceed. With no child there is nothing to save. When the child
    ''' agrees, Modified is reset so the same prompt does not appear again.
    ''' </summary>
    Public Async Function UpdateRequiredAsync() As Task(Of Boolean) Implements IContainerViewModel.UpdateRequiredAsync
        If ChildViewModel Is Nothing Then Return True

        Dim Btn As Boolean = Await ChildViewModel.UpdateRequiredAsync
        If Not Btn Then Return False
        ChildViewModel.Modified = False
        Return True
    End Function

    Public Async Function SelectRecordCardAsync() As Task(Of ServerReplyContext)
        ' Returns without rebuilding when the shown record card already belongs to the current
        ' lookup row. This check applies only when a current lookup row exists.
        If RecordCardViewModel IsNot Nothing AndAlso
                RecordCardViewModel.LKViewModel IsNot Nothing AndAlso
                LKViewModelCollection?.CurrentLKModel IsNot Nothing AndAlso
                RecordCardViewModel.LKViewModel.ID = LKViewModelCollection.CurrentLKModel.ID Then
            Return New ServerReplyContext
        End If
        Dim NewRcViewModel As IRecordCardBaseViewModel = MenuItem.CreateViewModelInstance
        NewRcViewModel.SetDisplayContainerViewModel(Me)
        NewRcViewModel.SetRootViewModel(NewRcViewModel)
        FlyinPanel = Nothing
        FlyinPanelShow = False
        ' The session is restarted under the same MenuItemKey, so the new record card starts a
        ' fresh session.
        MainDisplayPanel.EndSession()
        MainDisplayPanel.StartSession()
        MainDisplayPanel.ViewModel = NewRcViewModel
        NewRcViewModel.RecordCardViewModelInitialise(LKViewModelCollection?.CurrentLKModel, MenuItem)
        ' The card loads the current lookup row's record, or with no row a multi-record card loads
        ' its own selection, and that server reply is returned. A single record card with no row
        ' returns an empty reply.
        If LKViewModelCollection?.CurrentLKModel IsNot Nothing OrElse MenuItem.ItemType <> MenuCommandType.SingleRecordCard Then
            ' We need to load the control at this point
            Dim Response As ServerReplyContext = Await NewRcViewModel.LoadSelectedRecordCardAsync
            ' The card's parts (its tabs' collections and view models) are set up over the record read.
            If Response.Success Then Await NewRcViewModel.InitialiseDataloadAsync()
            CType(MainDisplayPanel.View, IDisplayPanelChild).SetDataContext(NewRcViewModel)
            NewRcViewModel.ToolbarCoordinator.RefreshToolbarInline()
            ' The RC_Container is driven from the value returned from this property so we need to refresh the property so that the
            ' OneToOne tables can be viewed.
            RaisePropertyChanged(NameOf(RecordCardContainerViewVisible))

            Return Response

        End If
        CType(MainDisplayPanel.View, IDisplayPanelChild).SetDataContext(NewRcViewModel)
        NewRcViewModel.ToolbarCoordinator.RefreshToolbarInline()

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Moves everything shown here, main and fly-in panels, into a new popout window. For a
    ''' RecordCard item this container is then refilled with a fresh record card; for any other item
    ''' the console is put in Home mode instead.
    ''' </summary>
    Public Async Function PopoutViewAsync(MenuItem As MenuItem) As Task Implements IContainerViewModel.PopoutViewAsync
        Dim NewDisplayContainerViewModel As New DisplayContainerViewModel

        With NewDisplayContainerViewModel
            .MenuItem = MenuItem
            .MainDisplayPanel = MainDisplayPanel
            .FlyinPanel = FlyinPanel
            .FlyinPanelShow = FlyinPanelShow
            .IsPopout = True
        End With

        FlyinPanelShow = False
        FlyinPanel = Nothing
        ' The panel is released without ending its session, because the session moves with the
        ' panel to the popout window; the later Clear therefore does not end it.
        MainDisplayPanel = Nothing

        ' Change the FlyInPanel.ViewModel container so that Open/Close can work for Group document type items
        ' this needs to be done to allow the correct container to open/close.  Oct 2023
        NewDisplayContainerViewModel.MainDisplayPanel.ViewModel.SetDisplayContainerViewModel(NewDisplayContainerViewModel)

        ' As we have popped the window out then we need to create a new Home pge view model
        If MenuItem IsNot Nothing AndAlso
            MenuItem.ItemType = MenuCommandType.RecordCard Then

            Dim NewRcViewModel As IRecordCardBaseViewModel

            ' Set the linked LK to the current LK on the base LK form.  This will be there as everything else is anchored against the BaseLK
            ' 5th Feb 2021
            ' Actually as the Console viwemodel is a singleton we can use this directly
            XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection.ClearLastSelected()
            ' The class is found by name in this assembly: item class X maps to
            ' Tortenix.Xperios.ViewModels.XViewModel. If no such class exists, GetType returns
            ' Nothing and CreateInstance throws.
            NewRcViewModel = CType(Activator.CreateInstance(Assembly.GetExecutingAssembly().GetType("Tortenix.Xperios.ViewModels." & MenuItem.ItemClass & "ViewModel")), IRecordCardBaseViewModel)
            ' The new record card is attached to the console's container, not to this instance.
            NewRcViewModel.SetDisplayContainerViewModel(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel)
            NewRcViewModel.DefineInitialMenu(MenuItem)
            NewRcViewModel.SetRootViewModel(NewRcViewModel)
            NewRcViewModel.DefineDependantViewModels()
            Dim RcView As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(MenuItem.ItemClass)

            ' Without a record card view this container is not refilled, but the moved content
            ' is still shown in its popout window.
            If RcView Is Nothing Then
                '' No record card view
                CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewDisplayContainerViewModel)
                NewDisplayContainerViewModel.ChildViewModel.ToolbarCoordinator.RefreshToolbarOnce()
                Exit Function
            End If

            SetMainPanel(CType(RcView, IDisplayPanelChild), NewRcViewModel, MenuItem.ItemKey)
            NewRcViewModel.ToolbarCoordinator.RefreshToolbarOnce()
            ' We need to reset the linked LK to nothing
            Await LKViewModelCollection.SetSelectedAsync(-1)
            RaisePropertyChanged("DisplayPanelCollectionViewModel")
        Else
            '' Set Console to home mode so that nothing flashes up again
            XperiosViewModel.ConsoleViewModel.DisplayMode = ConsoleViewDisplayModeEnum.Home
        End If

        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(NewDisplayContainerViewModel)
        NewDisplayContainerViewModel.ChildViewModel.ToolbarCoordinator.RefreshToolbarOnce()
    End Function

End Class
