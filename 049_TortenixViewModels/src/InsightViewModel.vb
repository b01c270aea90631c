' Acts as the view model for an insight window. It holds an ordered list of workspaces shown as
' tabs and resolves the selected document in three steps: from the selected workspace, to that
' workspace's selected document collection, to that collection's selected document. The toolbar is
' a fixed list of keyed items. ShowToolBarTool decides each item's visibility from that state, and
' one command runs every button by matching its key. Anything that changes the selected tab, the
' section, the page or the view mode calls RefreshViewToolBar, so the buttons are worked out
' again. DisplayReport adds a data workspace for a report and generates it asynchronously while
' showing progress text, then selects the new tab, or removes the workspace if generation fails.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel


''' <summary>
''' Every settable property below raises its change notification only when ChangePropertyValue, from
''' BaseViewModel, returns True, so assigning an equal value notifies nothing and triggers nothing
''' else.
''' </summary>
Public Class InsightViewModel
    Inherits BaseViewModel

#Region "Events and Delegates"

    Public Delegate Sub CloseEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event Close As CloseEventHandler

#End Region

    ''' <summary>
    ''' Backing field for CloseAction; the "Exit" toolbar command invokes whatever delegate has been
    ''' assigned here from outside the class.
    ''' </summary>
    Private m_CloseAction As Action

    ''' <summary>
    ''' Members carry explicit values 0 to 3, so code that converts them to or from integers depends
    ''' on that numbering staying as it is.
    ''' </summary>
    Friend Enum ViewTypeEnum
        Home = 0
        DataGrid = 1
        InsightDocument = 2
        Unknown = 3

    End Enum

    ''' <summary>
    ''' Returns a fixed path-geometry string used as the window icon, in the same string form as the
    ''' toolbar items' ButtonPath values.
    ''' </summary>
    Public ReadOnly Property WindowIcon As String
        Get
            Return "M8.8125,36.3745803833008L16.6875,36.3745803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    Public Property CloseAction As Action
        Get
            Return m_CloseAction
        End Get
        Set(value As Action)
            If ChangePropertyValue(m_CloseAction, value) Then RaisePropertyChanged("CloseAction")
        End Set
    End Property

    ''' <summary>
    ''' Always the opposite of DisplayWelcome; both are computed from the workspace count each time
    ''' they are read, so nothing is stored.
    ''' </summary>
    Public ReadOnly Property DisplayWorkspaces As Boolean
        Get
            If WorkspaceViewModels.Count > 0 Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' True exactly when DisplayWorkspaces is False, i.e. when the workspace collection is empty.
    ''' </summary>
    Public ReadOnly Property DisplayWelcome As Boolean
        Get
            If WorkspaceViewModels.Count > 0 Then Return False Else Return True
        End Get
    End Property

    ''' <summary>
    ''' Created at declaration, so both constructors and the Popout command can add to it or read it
    ''' before anything else has run.
    ''' </summary>
    Private m_WorkspaceViewModels As ObservableCollection(Of IInsightWorkspaceViewModel) = New ObservableCollection(Of IInsightWorkspaceViewModel)
    Public Property WorkspaceViewModels As ObservableCollection(Of IInsightWorkspaceViewModel)
        Get
            Return m_WorkspaceViewModels
        End Get
        Set(value As ObservableCollection(Of IInsightWorkspaceViewModel))
            If ChangePropertyValue(m_WorkspaceViewModels, value) Then RaisePropertyChanged("WorkspaceViewModels")
        End Set
    End Property

    Private m_SelectedTabIndex As Integer
    ''' <summary>
    ''' The selected tab decides the current workspace and document, which ShowToolBarTool reads, so
    ''' a real change also recomputes toolbar visibility. Assigning the same index refreshes
    ''' nothing.
    ''' </summary>
    Public Property SelectedTabIndex As Integer
        Get
            Return m_SelectedTabIndex
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_SelectedTabIndex, value) Then
                RaisePropertyChanged("SelectedTabIndex")
                RefreshViewToolBar()
            End If
        End Set
    End Property

    Private m_ViewToolBarItems As ObservableCollection(Of ToolBarItem)
    ''' <summary>
    ''' Built lazily on first read. DefineMenuToolBar assigns m_ViewToolBarItems before
    ''' RefreshViewToolBar runs, so when the refresh reads this property again it gets the new list
    ''' and does not recurse into the build. Swapping those two calls would re-enter this getter
    ''' while the field is still Nothing.
    ''' </summary>
    Public ReadOnly Property ViewToolBarItems As ObservableCollection(Of ToolBarItem)
        Get
            If m_ViewToolBarItems Is Nothing Then
                DefineMenuToolBar()
                RefreshViewToolBar()
            End If
            Return m_ViewToolBarItems
        End Get
    End Property

    Private m_CurViewType As ViewTypeEnum
    ''' <summary>
    ''' Not read by any code in this class, so changing it affects only whatever is bound to it.
    ''' </summary>
    Friend Property CurViewType As ViewTypeEnum
        Get
            Return m_CurViewType
        End Get
        Set(value As ViewTypeEnum)
            If ChangePropertyValue(m_CurViewType, value) Then RaisePropertyChanged("CurViewType")
        End Set
    End Property

    Private m_IsPopout As Boolean
    ''' <summary>
    ''' Decides which of Exit and Popout is offered: a popped-out window shows Exit, and a docked
    ''' one shows Popout.
    ''' </summary>
    Public Property IsPopout As Boolean
        Get
            Return m_IsPopout
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IsPopout, value) Then RaisePropertyChanged("IsPopout")
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for an empty collection; otherwise it indexes by SelectedTabIndex, which
    ''' therefore has to lie between 0 and Count - 1.
    ''' </summary>
    Public ReadOnly Property CurrentWorkspace As IInsightWorkspaceViewModel
        Get
            If WorkspaceViewModels.Count = 0 Then Return Nothing
            Return WorkspaceViewModels(SelectedTabIndex)
        End Get
    End Property

    ''' <summary>
    ''' Returns the current workspace converted to the concrete InsightWorkspaceViewModel, but only
    ''' when its type is Data. A Data workspace is therefore expected to be that class, because any
    ''' other implementation fails the conversion at run time.
    ''' </summary>
    Public ReadOnly Property CurrentDataWorkspace As InsightWorkspaceViewModel
        Get
            If CurrentWorkspace.WorkspaceType = WorkspaceTypeEnum.Data Then Return CurrentWorkspace Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Second step of the chain: within the current data workspace, it picks the document
    ''' collection at that workspace's own SelectedTabIndex.
    ''' </summary>
    Public ReadOnly Property CurrentInsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel
        Get
            If CurrentDataWorkspace Is Nothing Then Return Nothing Else Return CurrentDataWorkspace.InsightDocumentCollectionViewModels(CurrentDataWorkspace.SelectedTabIndex)
        End Get
    End Property

    ''' <summary>
    ''' Last step of the chain. For example, outer tab 1, inner tab 0 and document tab 2 give the
    ''' third document of the first collection in the second workspace. It is Nothing whenever the
    ''' current workspace is not a Data workspace.
    ''' </summary>
    Public ReadOnly Property CurrentDocument As IInsightDocumentViewModel
        Get
            If CurrentInsightDocumentCollectionViewModel Is Nothing Then Return Nothing
            Return CurrentInsightDocumentCollectionViewModel.Documents(CurrentInsightDocumentCollectionViewModel.SelectedTabIndex)
        End Get
    End Property

    Private m_ProgressStage As String
    ''' <summary>
    ''' ProgressVisible is derived from this value, so a change raises notifications for both names,
    ''' which keeps bindings to the visibility in step.
    ''' </summary>
    Public Property ProgressStage As String
        Get
            Return m_ProgressStage
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ProgressStage, value) Then
                RaisePropertyChanged("ProgressStage")
                RaisePropertyChanged("ProgressVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Visual Basic string comparison treats Nothing as equal to "", so both an unset stage and an
    ''' empty stage hide the progress display.
    ''' </summary>
    Public ReadOnly Property ProgressVisible As Boolean
        Get
            Return ProgressStage <> ""
        End Get
    End Property

    ''' <summary>
    ''' Starts with a welcome workspace, so a new window has at least one tab and CurrentWorkspace
    ''' is not Nothing at index 0.
    ''' </summary>
    Sub New()
        WorkspaceViewModels.Add(New InsightWelcomeViewModel)
    End Sub

    ''' <summary>
    ''' Only RunReport gets a run-report workspace; every other workspace type, Data included,
    ''' starts with the welcome workspace instead.
    ''' </summary>
    Sub New(WorkspaceType As WorkspaceTypeEnum)
        Select Case WorkspaceType
            Case WorkspaceTypeEnum.RunReport
                WorkspaceViewModels.Add(New InsightRunReportViewModel)
            Case Else
                WorkspaceViewModels.Add(New InsightWelcomeViewModel)
        End Select
    End Sub

#Region "View Tool Bar"

    ''' <summary>
    ''' Builds all toolbar items once. Each item's visibility delegate calls ShowToolBarTool with
    ''' the item's own key, so visibility is not stored: it is recomputed from the current state
    ''' whenever RefreshViewToolBar asks the items to update. Tooltip text comes from
    ''' Language.GetLanguageString, called with the key and an English phrase.
    ''' </summary>
    Private Sub DefineMenuToolBar()
        'Define Toolbar Items Both Popout or Docked and Document type Common ToolBar
        m_ViewToolBarItems = New ObservableCollection(Of ToolBarItem)

        ' Exit and Popout are the only items created without a ButtonPath.
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Exit",
                                                 .ToolBarToolTip = Language.GetLanguageString("Exit", "Exit Window"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Popout",
                                                 .ToolBarToolTip = Language.GetLanguageString("Popout", "Pop-Out Window"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("Popout")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "NewWorkspace",
                                                 .ButtonPath = "M17,11L19,11 19,16 24,16 24,18 19,18 19,23 17,23 17,18 12,18 12,16 17,16z M6,6L6,23 6,25 6,28 30,28 30,6z M2,2L2,23 4,23 4,4 25,4 25,2z M0,0L27,0 27,4 32,4 32,30 4,30 4,25 0,25z",
                                                 .ToolBarToolTip = Language.GetLanguageString("NewWorkspace", "New Workspace"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("NewWorkspace")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OpenWorkspace",
                                                 .ButtonPath = "M6,6L6,22 6,24 6,28 30,28 30,6 26,6 24,6z M2,2L2,22 4,22 4,4 24,4 24,2z M0,0L26,0 26,4 32,4 32,30 4,30 4,24 0,24z",
                                                 .ToolBarToolTip = Language.GetLanguageString("OpenWorkspace", "Open Workspace"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("OpenWorkspace")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveWorkspace",
                                                 .ButtonPath = "M0,20.299993L2.7000122,20.299993 2.7000122,26.799994 29.399994,26.799994 29.399994,20.299993 32,20.299993 32,29.400001 0,29.400001z M14.899994,0L17.100006,0 17.100006,14.799992 21.200012,10.700015 24.200012,10.700015 24.299988,10.799991 16,19.000005 14.399994,17.399999 7.7000122,10.700015 7.7999878,10.600009 10.799988,10.600009 14.899994,14.700016z",
                                                 .ToolBarToolTip = Language.GetLanguageString("SaveWorkspace", "Save Workspace"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveWorkspace")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveWorkspaceAs",
                                                 .ButtonPath = "M1,4.9999847L11,4.9999847 11,6.9999847 2,6.9999847 2,24.999985 30,24.999985 30,6.9999847 21,6.9999847 21,4.9999847 31,4.9999847C31.551987,4.9999847,32,5.4468842,32,5.9999847L32,25.999985C32,26.552963,31.551987,26.999985,31,26.999985L1,26.999985C0.44799805,26.999985,0,26.552963,0,25.999985L0,5.9999847C0,5.4468842,0.44799805,4.9999847,1,4.9999847z M15.000005,0L17.000006,0 17.000006,13.171946 19.535997,10.635957 20.949997,12.049954 17.000006,15.99994 16,16.999944 15.000054,15.999999 11.050006,12.049954 12.464005,10.635957 15.000005,13.171955z",
                                                 .ToolBarToolTip = Language.GetLanguageString("SaveWorkspaceAs", "Save Workspace As"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveWorkspaceAs")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OpenReport",
                                                 .ButtonPath = "M17.000014,24.999981L17.000014,28.585979 20.58594,24.999981z M12.000017,6.9999952L12.999822,7.9999952 13.001011,7.9999952 13.001011,8.0011845 16.949042,11.949985 15.535035,13.363982 13.001011,10.82926 13.001011,19.999995 11.001012,19.999995 11.001012,10.827271 8.4649987,13.363982 7.0509915,11.949985z M2,2L2,30.000001 15.000055,30.000001 15.000055,23.999981C15.000055,23.447002,15.447006,22.999981,16.000034,22.999981L22,22.999981 22,2z M1,0L23,0C23.552999,0,24,0.4470005,24,1L24,24.000001 23.999238,24.015467 23.998709,24.050829 23.995958,24.082072 23.995121,24.099081 23.993503,24.10997 23.99233,24.123286 23.982439,24.184398 23.980656,24.196391 23.975734,24.216023 23.963946,24.26569 23.960705,24.275966 23.956862,24.291288 23.948472,24.314736 23.942062,24.335052 23.933454,24.356706 23.924,24.383126 23.917412,24.397057 23.91513,24.402797 23.897649,24.438851 23.882323,24.47126 23.863636,24.502432 23.846361,24.532264 23.841346,24.539614 23.832093,24.555047 23.816371,24.576214 23.804645,24.593399 23.78948,24.612417 23.773566,24.633842 23.764107,24.644238 23.75812,24.651747 23.71419,24.699097 23.707,24.707 16.800948,31.613052 16.70699,31.707012 16.706486,31.707469 16.633842,31.773567C16.481674,31.898746,16.295686,31.975692,16.09908,31.995122L16.097327,31.995209 16.059946,31.997049 16,32.000001 1,32.000001C0.44699955,32.000001,0,31.553,0,31.000001L0,1C0,0.4470005,0.44699955,0,1,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("OpenReport", "Open Report"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("OpenReport")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrintSection",
                                                 .ButtonPath = "M16.999972,24.999981L16.999972,28.585979 20.585898,24.999981z M2,2L2,30.000001 15.000013,30.000001 15.000013,23.999981C15.000013,23.447002,15.446964,22.999981,15.999992,22.999981L22,22.999981 22,2z M1,0L23,0C23.552999,0,24,0.4470005,24,1L24,24.000001 23.999178,24.016691 23.998667,24.05083 23.996012,24.080991 23.995121,24.099081 23.9934,24.110662 23.992288,24.123286 23.982911,24.18122 23.980656,24.196391 23.97495,24.219151 23.963904,24.26569 23.960866,24.27532 23.956862,24.291288 23.948117,24.315726 23.94202,24.335052 23.933832,24.355649 23.924,24.383126 23.917149,24.397614 23.915088,24.402797 23.899303,24.435351 23.882323,24.47126 23.862404,24.504487 23.846319,24.532264 23.841649,24.539107 23.832093,24.555047 23.815855,24.576908 23.804603,24.593399 23.790051,24.611648 23.773566,24.633842 23.763767,24.644611 23.758078,24.651747 23.716331,24.696745 23.707,24.707 16.707,31.707001C16.543375,31.8715,16.328453,31.972454,16.09908,31.995122L16.097264,31.995212 16.066656,31.996718 16,32.000001 1,32.000001C0.44699955,32.000001,0,31.553,0,31.000001L0,1C0,0.4470005,0.44699955,0,1,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("PrintSection", "Print Section"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("PrintSection")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrintAllSections",
                                                 .ButtonPath = "M21.999976,24.999981L21.999976,28.585979 25.585901,24.999981z M13.99996,20.000001L13.99996,23.586001 17.585887,20.000001z M21.000001,7.000001L21.000001,19 20.999202,19.016226 20.998683,19.050829 20.995995,19.081354 20.995122,19.099081 20.993434,19.110439 20.992302,19.123284 20.982779,19.182115 20.980657,19.196391 20.97515,19.218354 20.963916,19.265687 20.960833,19.275458 20.956864,19.291288 20.948194,19.315518 20.942032,19.335048 20.933756,19.355864 20.924001,19.383126 20.917202,19.397503 20.9151,19.402792 20.898998,19.436 20.882325,19.47126 20.86262,19.50413 20.846332,19.532257 20.841603,19.539188 20.832095,19.555048 20.815946,19.576788 20.804617,19.593391 20.78996,19.611773 20.773567,19.633842 20.763827,19.644548 20.758094,19.651737 20.716024,19.697084 20.707001,19.707001 13.708001,26.707C13.543501,26.871501,13.32847,26.972454,13.099083,26.995122L13.097466,26.995201 13.00326,26.99984 13.000001,27.000001 10.000012,27.000001 10.000012,30.000001 20.000016,30.000001 20.000016,23.999981C20.000016,23.447002,20.448005,22.999981,20.999996,22.999981L27.000012,22.999981 27.000012,7.000001z M2,2L2,25.000001 12.000001,25.000001 12.000001,19C12.000001,18.447001,12.447992,18.000001,12.99998,18.000001L19.000001,18.000001 19.000001,2z M1,0L20.000001,0C20.552001,0,21.000001,0.4470005,21.000001,1L21.000001,5 28.000012,5C28.552012,5,29.000012,5.4470005,29.000012,6L29.000012,24.000001 28.999217,24.016025 28.998694,24.05083 28.995929,24.08224 28.995092,24.099081 28.993521,24.109581 28.992313,24.123286 28.981109,24.192513 28.980528,24.196391 28.97792,24.206742 28.963929,24.26569 28.959626,24.279329 28.956612,24.291288 28.950351,24.308726 28.942044,24.335052 28.930205,24.364832 28.923637,24.383126 28.919252,24.392384 28.915112,24.402797C28.905301,24.425076,28.894658,24.447038,28.883193,24.468632L28.882911,24.46912 28.881897,24.47126 28.875209,24.48242 28.846346,24.532264 28.838062,24.544405 28.831684,24.555047 28.820535,24.570092 28.804631,24.593399 28.785227,24.617737 28.773292,24.633842 28.765737,24.642181 28.75811,24.651747 28.713729,24.699587 28.707012,24.707 21.707013,31.707001C21.566763,31.848001,21.388263,31.942313,21.195981,31.980657L21.193311,31.981054 21.191526,31.98132 21.098806,31.995122 21.097425,31.995191 21.045736,31.997743 21.000013,32.000001 9.0000124,32.000001C8.4470129,32.000001,8.0000124,31.553,8.0000124,31.000001L8.0000124,27.000001 1,27.000001C0.44800186,27.000001,0,26.553001,0,26.000001L0,1C0,0.4470005,0.44800186,0,1,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("PrintAllSections", "Print All Sections"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("PrintAllSections")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "NextSection",
                                                 .ButtonPath = "M2,3.8790137L2,26.424095 17.708,15.066054z M12.441894,1.1261289L31.999938,15.054149 12.447936,29.192131 11.275939,27.571153 28.569945,15.066112 11.281921,2.75504z M0,0L21.138,15.054054 0,30.33811z",
                                                 .ToolBarToolTip = Language.GetLanguageString("NextSection", "Next Section"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("NextSection")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrevSection",
                                                 .ButtonPath = "M29.99799,3.7949944L18.138008,11.924984 29.99799,20.180972z M15.812977,1.0718921L16.944019,2.7228916 3.5180027,11.92491 16.950001,21.273901 15.806995,22.914891 0,11.912825z M31.997986,0L31.997986,24.008967 14.619014,11.912983z",
                                                 .ToolBarToolTip = Language.GetLanguageString("PrevSection", "Prev Section"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("PrevSection")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "NextPage",
                                                 .ButtonPath = "M17.397003,0L32,12.015987 17.397003,24.027 17.397003,12.015987z M0,0L14.602997,12.015987 0,24.027 0,12.015987z",
                                                 .ToolBarToolTip = Language.GetLanguageString("NextPage", "Next Page"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("NextPage")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "LastPage",
                                                 .ButtonPath = "M25.783005,0L32,0 32,27.079 25.783005,27.079 25.783005,16.095988 21.006004,18.750989 11.630001,23.961991 11.630001,17.497998 9.3759995,18.750989 0,23.961991 0,13.539988 0,3.1170064 9.3759995,8.3280088 11.630001,9.5810004 11.630001,3.1170064 21.006004,8.3280088 25.783005,10.983986z",
                                                 .ToolBarToolTip = Language.GetLanguageString("LastPage", "Last Page"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("LastPage")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrevPage",
                                                 .ButtonPath = "M32,0L32,12.014003 32,24.027 17.397995,12.014003z M14.602997,0L14.602997,12.014003 14.602997,24.027 0,12.014003z",
                                                 .ToolBarToolTip = Language.GetLanguageString("PrevPage", "Prev Page"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("PrevPage")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "FirstPage",
                                                 .ButtonPath = "M18.897003,1.242982L18.897003,12.022985 32,1.242982 32,12.229987 32,23.219006 18.897003,12.436988 18.897003,23.219006 5.5429993,12.229987z M0,0L5.5429993,0 5.5429993,12.229987 5.5429993,12.230994 5.5429993,24.464001 0,24.464001z",
                                                 .ToolBarToolTip = Language.GetLanguageString("FirstPage", "First Page"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("FirstPage")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZoomIn",
                                                 .ButtonPath = "M18.999992,5.9999846L20.999992,5.9999846 20.999992,9.9999846 24.999992,9.9999846 24.999992,11.999985 20.999992,11.999985 20.999992,15.999985 18.999992,15.999985 18.999992,11.999985 14.999992,11.999985 14.999992,9.9999846 18.999992,9.9999846z M19.999929,2.9999891C15.581944,2.9999891 11.999898,6.5819767 11.999898,10.99996 11.999898,15.417943 15.581944,18.999929 19.999929,18.999929 24.417976,18.999929 27.999962,15.417943 27.999962,10.99996 27.999962,6.5819767 24.417976,2.9999891 19.999929,2.9999891z M19.999929,0C26.024002,8.3450686E-08 30.999973,4.9759644 30.999973,10.99996 30.999973,17.023924 26.285965,21.99992 19.999929,21.99992 17.469952,21.99992 15.540195,21.298628 13.627712,19.911121L13.538906,19.991899 4.3508816,27.780872C3.1528785,28.778885 1.5549109,28.579881 0.55686014,27.38088 -0.24209325,26.182886 -0.24209325,24.584902 0.95590966,23.586887L10.135939,15.803927C9.415904,14.346932 8.9998865,12.718947 8.9998865,10.99996 8.9998865,4.9759644 13.975919,8.3450686E-08 19.999929,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("ZoomIn", "Zoom In"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZoomIn")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZoomOut",
                                                 .ButtonPath = "M15.484047,10.323015L19.613038,10.323015 21.677033,10.323015 25.806025,10.323015 25.806025,12.388013 21.677033,12.388013 19.613038,12.388013 15.484047,12.388013z M20.645053,3.0969923C16.084018,3.0969925 12.386996,6.7939558 12.386996,11.354926 12.386996,15.915897 16.084018,19.612861 20.645053,19.612861 25.205966,19.612861 28.902987,15.915897 28.902987,11.354926 28.902987,6.7939558 25.205966,3.0969925 20.645053,3.0969923z M20.645053,0C26.86307,1.3781585E-07 32.000033,5.1369553 32.000033,11.354926 32.000033,17.572867 27.134067,22.709853 20.645053,22.709853 18.032992,22.709853 16.034457,21.960012 14.096957,20.522491L13.975009,20.63684 4.4919767,28.676789C3.2550382,29.707788 1.6050138,29.501794 0.57498469,28.264804 -0.24996667,27.027814 -0.24996667,25.377831 0.98697193,24.34784L10.463046,16.313874C9.720004,14.809887 9.2899503,13.129908 9.2899503,11.354926 9.2899503,5.1369553 14.427035,1.3781585E-07 20.645053,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("ZoomOut", "Zoom Out"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZoomOut")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DesignMode",
                                                 .ButtonPath = "M4.8939819,22.027007L16.252991,22.027007 15.811981,23.561004 4.8939819,23.561004z M4.8939819,18.471999L18.970978,18.471999 17.436981,20.006011 4.8939819,20.006011z M4.8939819,14.915999L19.152985,14.915999 19.152985,16.450011 4.8939819,16.450011z M26.112,14.846007C25.990997,14.846007,25.869995,14.891006,25.778992,14.982009L19.225983,21.535003C19.043976,21.718001 19.043976,22.020003 19.225983,22.20201 19.40799,22.388 19.709991,22.388 19.892975,22.20201L26.444977,15.654006C26.626984,15.46701 26.626984,15.169005 26.444977,14.982009 26.354004,14.891006 26.233002,14.846007 26.112,14.846007z M26.022003,13.094008L29.121002,16.192 20.742004,24.570998 16.397003,25.81401 17.643982,21.473006z M4.8939819,11.36L19.152985,11.36 19.152985,12.894012 4.8939819,12.894012z M28.905975,10.207L32,13.297011 29.948975,15.346999 26.85498,12.257003z M7.1259766,0L24.046997,0 24.046997,2.1269989 24.046997,3.1790009 24.046997,13.39601 21.526978,15.915999 21.526978,5.7470088 21.526978,2.1269989 9.8280029,2.1269989 9.8280029,8.3700094 2.5189819,8.3700094 2.5189819,27.648009 21.519989,27.648009 21.519989,25.468001 24.046997,22.941009 24.046997,23.046004 24.046997,29.774001 0,29.774001 0,6.0530086z",
                                                 .ToolBarToolTip = Language.GetLanguageString("DesignMode", "Switch to Design View"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("DesignMode")})
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewMode",
                                                 .ButtonPath = "M13.889349,21C13.556349,22.530001,12.529347,23.947001,11.559345,25L20.424358,25C19.456356,23.952,18.436356,22.541,18.108355,21z M11.177001,2.9690175L11.884002,3.6760178 3.7079973,11.852022 3.0009971,11.145021z M7.4799972,2.8810134L8.1869965,3.5880151 3.6199985,8.1550264 2.9129992,7.4480247z M2,2L2,19 12.999348,19 18.999357,19 30,19 30,2z M1,0L31,0C31.552002,0,32,0.44702148,32,1L32,20C32,20.552979,31.552002,21,31,21L20.17979,21 20.245712,21.181469C20.917463,22.900454 22.785048,24.591875 23.598362,25.198 23.943363,25.455999 24.084364,25.906 23.949364,26.315001 23.813364,26.724001 23.430363,27 22.999363,27L8.999342,27C8.5703411,27 8.1893406,26.726 8.0523405,26.319 7.9153404,25.912001 8.0533409,25.464001 8.3953409,25.202999 9.2094669,24.583063 11.079845,22.868586 11.752615,21.164507L11.813042,21 1,21C0.44799805,21,0,20.552979,0,20L0,1C0,0.44702148,0.44799805,0,1,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("ViewMode", "Switch to Display View"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewMode")})
        ' The "Excel" key is routed by the command to OpenInExcel and is shown only for data-grid
        ' documents.
        m_ViewToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Excel",
                                                 .ButtonPath = "M6.999998,5.8999939L12.400005,5.8999939 15.999995,11.300003 19.600001,5.8999939 24.900002,5.8999939 18.700007,15.199997 25.900002,26 20.400002,26 15.900004,19.199997 13.799999,22.399994 16.499995,22.399994 16.499995,26.100006 5.9999985,26.100006 13.299999,15.199997z M9.4000062,1.3000031C4.9999985,1.3000031,1.3000027,5,1.3000026,9.3999939L1.3000026,30.699997 30.599997,30.699997 30.599997,1.3000031z M9.4000062,0L10.3,0 22.400002,0 31.9,0 31.9,32 23.700005,32 10.3,32 0,32 0,22.399994 0,18.300003 0,9.3999939C1.0129907E-07,4.1999969,4.2000112,0,9.4000062,0z",
                                                 .ToolBarToolTip = Language.GetLanguageString("Excel", "Open with Excel"),
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("Excel")})
    End Sub

    Private m_ViewMenuButtonCommand As Object
    ''' <summary>
    ''' One command object serves every toolbar button, and the parameter it receives is compared
    ''' with the item keys in ViewMenuButtonCommandExecute. It is created on first read through the
    ''' ICommandFactory resolved from Bootstrapper, then reused.
    ''' </summary>
    Public ReadOnly Property ViewMenuButtonCommand As Object
        Get
            If m_ViewMenuButtonCommand Is Nothing Then
                Dim CmdFact As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_ViewMenuButtonCommand = CmdFact.CreateCommandInstance(AddressOf ViewMenuButtonCommandExecute, AddressOf ViewMenuButtonCommandCanExecute)
            End If
            Return m_ViewMenuButtonCommand
        End Get
    End Property

    ''' <summary>
    ''' Always True: whether a button can be used is controlled only through its visibility, set by
    ''' ShowToolBarTool.
    ''' </summary>
    Private Function ViewMenuButtonCommandCanExecute() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Runs a button by its key. Keys with no Case here, such as OpenReport, NewWorkspace,
    ''' OpenWorkspace, SaveWorkspace and SaveWorkspaceAs, match nothing and do nothing.
    ''' </summary>
    Private Sub ViewMenuButtonCommandExecute(Param As Object)
        ' CurrentDocument is assigned to this report-typed variable with a run-time conversion,
        ' which holds because ShowToolBarTool makes the section, page, zoom and mode buttons
        ' visible only while the current document is a Report.
        Dim InsightDoc As InsightDocumentReportViewModel
        Select Case Param
            Case "Exit"
                CloseAction.Invoke()

            Case "Popout"
                ' Object initializer members are assigned after the parameterless constructor has
                ' added its welcome workspace, and in the order written. The workspace list is
                ' replaced before SelectedTabIndex is set, so the index refers to the handed-over
                ' list. An explicit refresh follows because the index setter refreshes only when
                ' ChangePropertyValue reports a change.
                Dim IVM As New InsightViewModel With {.IsPopout = True, .WorkspaceViewModels = Me.WorkspaceViewModels, .SelectedTabIndex = Me.SelectedTabIndex}
                IVM.RefreshViewToolBar()
                Dim InsightWindowLoader As IInsightWindowLoader = Bootstrapper.Resolve(GetType(IInsightWindowLoader))
                InsightWindowLoader.DisplayInsightWindow(IVM)

            Case "PrevSection"
                InsightDoc = CurrentDocument
                ' The section index is not range-checked here: PrevSection is hidden at index 0,
                ' and the refresh that follows hides it again once the first section is reached.
                InsightDoc.CurrentInsightDocumentDataIDX -= 1
                RefreshViewToolBar()

            Case "NextSection"
                InsightDoc = CurrentDocument
                ' With three sections, moving from index 1 to index 2 makes the refresh hide
                ' NextSection, because 2 is no longer below Count - 1 = 2.
                InsightDoc.CurrentInsightDocumentDataIDX += 1
                RefreshViewToolBar()

            Case "PrintSection"
                InsightDoc = CurrentDocument
                Dim IWindowLoader As IInsightWindowLoader = Bootstrapper.Resolve(GetType(IInsightWindowLoader))
                ' Prints only the section now shown, identified by the document's current section
                ' index.
                IWindowLoader.Print(Me, InsightDoc.CurrentInsightDocumentDataIDX)

            Case "PrintAllSections"
                Dim IWindowLoader As IInsightWindowLoader = Bootstrapper.Resolve(GetType(IInsightWindowLoader))
                ' Passes -1 in place of a section index, so no single section is named.
                IWindowLoader.Print(Me, -1)

            Case "NextPage"
                InsightDoc = CurrentDocument
                ' Without a rendered document there are no pages to move through, so the command
                ' leaves before anything is read.
                If InsightDoc.CurrentInsightRenderDocument Is Nothing Then Exit Sub
                ' Pages are counted from zero. With 5 pages the last PageNo is 4, so at 4 the test
                ' 4 < 4 fails and the page stays where it is.
                If InsightDoc.PageNo < InsightDoc.CurrentInsightRenderDocument.Pages.Count - 1 Then
                    InsightDoc.PageNo += 1
                    RefreshViewToolBar()
                End If

            Case "PrevPage"
                InsightDoc = CurrentDocument
                ' Page 0 is the floor, and the refresh runs only when the page actually moved.
                If InsightDoc.PageNo > 0 Then
                    InsightDoc.PageNo -= 1
                    RefreshViewToolBar()
                End If

            Case "LastPage"
                InsightDoc = CurrentDocument
                ' Unlike NextPage, this does not check for a missing rendered document; it depends
                ' on LastPage being hidden in that case.
                InsightDoc.PageNo = InsightDoc.CurrentInsightRenderDocument.Pages.Count - 1
                RefreshViewToolBar()

            Case "FirstPage"
                InsightDoc = CurrentDocument
                InsightDoc.PageNo = 0
                RefreshViewToolBar()

            Case "ZoomIn"
                InsightDoc = CurrentDocument
                ' Zoom moves by 0.1 per click in either direction; no limit is applied here.
                InsightDoc.Zoom += 0.1

            Case "ZoomOut"
                InsightDoc = CurrentDocument
                InsightDoc.Zoom -= 0.1

            Case "DesignMode"
                InsightDoc = CurrentDocument
                ' In Design mode a report offers only ViewMode and the zoom buttons, so the
                ' refresh replaces almost the whole visible set.
                InsightDoc.ViewMode = TortenixCoreEnums.ViewModeEnum.Design
                RefreshViewToolBar()

            Case "ViewMode"
                InsightDoc = CurrentDocument
                ' Switching back to Display brings back the section, page, print and DesignMode
                ' buttons, subject to their own conditions.
                InsightDoc.ViewMode = TortenixCoreEnums.ViewModeEnum.Display
                RefreshViewToolBar()

            Case "Excel"
                ' Converted at run time to the data-grid view model; the Excel button is visible
                ' only when the current document's type is Data.
                Dim XVM As InsightDocumentDataGridViewModel = CurrentDocument
                OpenInExcel(XVM)

        End Select
    End Sub

    ''' <summary>
    ''' Works in two passes. The first sets workspace-level tools from the current workspace type.
    ''' The second runs only when a document is current, and its Case Else covers every key but Exit
    ''' and Popout, so workspace tools such as OpenReport and SaveWorkspace end up hidden while a
    ''' document is shown. For example, a Report in Display mode on page 0 shows NextPage but hides
    ''' PrevPage and FirstPage.
    ''' </summary>
    Public Function ShowToolBarTool(ToolBarItemKey As String) As Boolean
        Dim Result As Boolean = False
        ' With no workspaces nothing is visible. Returning here also means that CurrentWorkspace,
        ' and the CurrentDocument chain below, never see an empty collection.
        If WorkspaceViewModels.Count = 0 Then Return False
        Select Case ToolBarItemKey
            Case "Exit"
                If IsPopout Then Result = True
            Case "Popout"
                If Not IsPopout And WorkspaceViewModels.Count > 0 Then Result = True
            Case "OpenReport"
                Result = True
            Case "NewWorkspace"
                ' NewWorkspace and OpenWorkspace appear only on the welcome tab, while the two
                ' Save tools appear only on a Data tab.
                If CurrentWorkspace.WorkspaceType = WorkspaceTypeEnum.Welcome Then Result = True
            Case "OpenWorkspace"
                If CurrentWorkspace.WorkspaceType = WorkspaceTypeEnum.Welcome Then Result = True
            Case "SaveWorkspace"
                If CurrentWorkspace.WorkspaceType = WorkspaceTypeEnum.Data Then Result = True
            Case "SaveWorkspaceAs"
                If CurrentWorkspace.WorkspaceType = WorkspaceTypeEnum.Data Then Result = True

        End Select

        ' Document-level pass: every result from the first pass, except Exit and Popout, is
        ' overwritten from here on.
        If CurrentDocument IsNot Nothing Then
            Select Case ToolBarItemKey
                Case "Exit"
                    If IsPopout Then Result = True
                Case "Popout"
                    If Not IsPopout Then Result = True
                Case Else
                    ' Report documents get navigation and print tools in Display mode, and only
                    ' the mode switch and zoom in Design mode.
                    If CurrentDocument.TortenixDocumentType = IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report Then
                        Dim InsightDoc As InsightDocumentReportViewModel = CurrentDocument
                        If InsightDoc.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                            Select Case ToolBarItemKey
                                Case "NextSection"
                                    ' Shown only when a later section exists: with four sections
                                    ' the indexes run 0 to 3, so index 3 hides it.
                                    If InsightDoc.CurrentInsightDocumentDataIDX < InsightDoc.InsightDocumentDataList.Count - 1 Then
                                        Result = True
                                    Else
                                        Result = False
                                    End If
                                Case "PrevSection"
                                    If InsightDoc.CurrentInsightDocumentDataIDX > 0 Then
                                        Result = True
                                    Else
                                        Result = False
                                    End If
                                ' Besides answering visibility, this rewrites the item's tooltip
                                ' on every evaluation, to "Print Report" for one section or "Print
                                ' Report Section" for more than one. While the toolbar is first
                                ' being built, the ViewToolBarItems read here returns the list
                                ' already assigned, so it does not start a second build.
                                Case "PrintSection"
                                    Dim NewToolTip = "Print Report"
                                    If InsightDoc.InsightDocumentDataList.Count > 1 Then NewToolTip = "Print Report Section"
                                    Dim MyToolBarItem As ToolBarItem = ViewToolBarItems.Where(Function(x) x.ToolBarItemKey = ToolBarItemKey).FirstOrDefault
                                    MyToolBarItem.ToolBarToolTip = NewToolTip
                                    Result = True
                                Case "PrintAllSections"
                                    ' Printing all sections is offered only when there is more
                                    ' than one section, because with one section it would print
                                    ' the same thing as PrintSection.
                                    If InsightDoc.InsightDocumentDataList.Count > 1 Then
                                        Result = True
                                    Else
                                        Result = False
                                    End If
                                Case "NextPage", "LastPage"
                                    ' Hidden when nothing is rendered yet or when PageNo is
                                    ' already the last index. For example, with 3 pages PageNo 2
                                    ' fails 2 < 2.
                                    If InsightDoc.CurrentInsightRenderDocument Is Nothing OrElse Not InsightDoc.PageNo < InsightDoc.CurrentInsightRenderDocument.Pages.Count - 1 Then Result = False Else Result = True
                                Case "PrevPage", "FirstPage"
                                    ' Hidden only on the first page. No rendered document is
                                    ' needed, because PageNo alone decides it.
                                    If InsightDoc.PageNo = 0 Then Result = False Else Result = True
                                Case "ZoomIn", "ZoomOut"
                                    Result = True
                                Case "DesignMode"
                                    Result = True
                                Case Else
                                    Result = False
                            End Select
                        Else
                            ' Design mode: besides zoom, only the switch back to Display is
                            ' offered.
                            Select Case ToolBarItemKey
                                Case "ViewMode"
                                    Result = True
                                Case "ZoomIn", "ZoomOut"
                                    Result = True
                                Case Else
                                    Result = False
                            End Select
                        End If

                    ElseIf CurrentDocument.TortenixDocumentType = IInsightDocumentViewModel.TortenixDocumentTypeEnum.Data Then
                        ' Data documents offer only the spreadsheet export, together with Exit or
                        ' Popout, which are settled above.
                        Select Case ToolBarItemKey
                            Case "Excel"
                                Result = True
                            Case Else
                                Result = False
                        End Select
                    Else
                        ' Any other document type hides every tool except Exit and Popout.
                        Result = False
                    End If
            End Select
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Asks each item to update its visibility and tooltip, then raises change notifications so
    ''' bound views read the toolbar again. Reading ViewToolBarItems here builds the list on the
    ''' first call.
    ''' </summary>
    Public Sub RefreshViewToolBar()
        For Each ToolBarItem As ToolBarItem In ViewToolBarItems
            ToolBarItem.SetVisibility()
            ToolBarItem.SetTooltip()
        Next
        RaisePropertyChanged("TabList")
        RaisePropertyChanged("ViewToolBarItems")

    End Sub

    Protected Friend Sub RefreshDocumentMenu()

    End Sub

#End Region


#Region "Generate Report"


    ''' <summary>
    ''' Refuses a report with no definition, or with no rows in the first table of its data source,
    ''' before any workspace is created, so those cases leave the tabs unchanged. Returns True only
    ''' when the report was generated and its tab selected.
    ''' </summary>
    Public Async Function DisplayReport(Rep As TortenixReport) As Task(Of Boolean)
        If Rep.ReportDefinition Is Nothing Then
            DisplayErrorMessage("Display Report", "You have passed a blank Report Definition - Check that it has been Embedded")
            Return False
        ElseIf Rep.ReportDataSource.Tables(0).Rows.Count = 0 Then
            DisplayErrorMessage("Display Report", "There are no items to display")
            Return False
        End If

        Dim WVM As InsightWorkspaceViewModel = Nothing
        Try
            '' Find a unique Workspace name
            Dim WorkspaceName = $"{Rep.ReportDefinitionName} - Collection"
            ' Picks a title that no workspace has yet. For example, if "Sales - Collection" and
            ' "Sales - Collection(1)" both exist, the first pass moves to (1), the next scan finds
            ' (1) and moves to (2), and a final scan with no match ends the loop. Each candidate
            ' is checked against every workspace again from the start.
            Dim AddNumericSuffix As Boolean = True
            Dim NumericSuffixIDX As Integer = 0
            Do While AddNumericSuffix
                AddNumericSuffix = False
                For Each WorkspaceViewModelX In WorkspaceViewModels
                    If WorkspaceViewModelX.Title = WorkspaceName Then
                        NumericSuffixIDX += 1
                        WorkspaceName = $"{Rep.ReportDefinitionName} - Collection({NumericSuffixIDX})"
                        AddNumericSuffix = True
                        Exit For
                    End If
                Next
            Loop

            ''Init Data Workspace view model to correct index
            WVM = New InsightWorkspaceViewModel(Me, WorkspaceName)
            ' The workspace is added at the end before generation starts, which is why success
            ' selects Count - 1 and failure has to remove it again.
            Me.WorkspaceViewModels.Add(WVM)

            ''Init Insight Doc Data View Model
            Dim InsightDocCollectionVM = WVM.AddInsightDocumentCollectionViewModel(Rep)
            ' Creates the report document inside the new collection; the three settings after it
            ' copy the report's source, design file name and SQL text onto that document's design.
            Dim NewInsightDocumentViewModel As InsightDocumentReportViewModel = InsightDocCollectionVM.AddInsightDocumentReportViewModel(Rep, Nothing)

            '' Set Design Source, Filename and SQL
            NewInsightDocumentViewModel.Design.asReport.ReportSource = Rep.ReportSource
            NewInsightDocumentViewModel.DesignFileName = Rep.DesignFileName
            NewInsightDocumentViewModel.Design.asReport.SQL = Rep.SQLCmdText

            '' Set Runtime Report LocalFields
            For Each LFNameX In NewInsightDocumentViewModel.Design.asReport.LocalFieldDefinitions.Keys
                ' Only fields that the design defines and the caller supplied receive a run-time
                ' value; supplied names with no definition are ignored.
                If Rep.RunTimeLocalFields.ContainsKey(LFNameX) Then
                    NewInsightDocumentViewModel.Design.asReport.LocalFieldDefinitions(LFNameX).DataValue = Rep.RunTimeLocalFields(LFNameX)
                End If
            Next

            '' Set Runtime Report Images
            For Each ImageNameX In Rep.RunTimeLocalImages.Keys
                For Each SourceNameX In NewInsightDocumentViewModel.Design.asReport.AvailableImages.Keys
                    ' Images are matched on each available image's ImageName, not on its
                    ' dictionary key, so every design image with that name receives the supplied
                    ' bytes.
                    If NewInsightDocumentViewModel.Design.asReport.AvailableImages(SourceNameX).ImageName = ImageNameX Then
                        NewInsightDocumentViewModel.Design.asReport.AvailableImages(SourceNameX).ImageArray = Rep.RunTimeLocalImages(ImageNameX)
                    End If
                Next
            Next

            '' Set Runtime Report Sort Collection
            InsightDocCollectionVM.Sort = NewInsightDocumentViewModel.Design.GetSortOrder

            '' Create Dataview
            ProgressStage = "Analysing Data "
            ' Generation reads the collection's data view and filter. After it succeeds, the page
            ' count passed to CreatePages is the number of rows left in that view.
            If Await NewInsightDocumentViewModel.GenerateReport(InsightDocCollectionVM.Dataview, InsightDocCollectionVM.Filter) Then
                ProgressStage = "Creating Report "
                NewInsightDocumentViewModel.CreatePages(InsightDocCollectionVM.Dataview.Count)
                ProgressStage = ""
                ' The new workspace is the last one, so with two tabs already open it becomes
                ' index 2. The setter's own refresh runs only when the index changes, so the
                ' refresh is also called explicitly.
                SelectedTabIndex = WorkspaceViewModels.Count - 1
                RefreshViewToolBar()
                Return True
            Else
                ' A False result from GenerateReport clears the progress text and takes the
                ' workspace back out, without showing a message.
                ProgressStage = ""
                Me.WorkspaceViewModels.Remove(WVM)
                Return False
            End If

        Catch ex As Exception
            ' Any exception clears the progress text and removes the workspace if it had been
            ' added before the failure, then shows the exception's message.
            ProgressStage = ""
            If WVM IsNot Nothing Then Me.WorkspaceViewModels.Remove(WVM)
            DisplayErrorMessage("Display Data", ex.Message)
            Return False
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Writes the data grid's rows, as the grid shows them (the first table of the collection's
    ''' data), to a temporary .csv file and opens it with the program the machine gives .csv
    ''' files, Excel where it is installed.
    ''' </summary>
    Private Sub OpenInExcel(XVM As InsightDocumentDataGridViewModel)
        ' Column names are taken from the first table of the collection's data source, and each
        ' row below writes its underlying row's ItemArray, so header and values follow the same
        ' column order.
        Dim Table As DataTable = CType(XVM.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables(0)
        ' ChangeExtension alters only the path string: GetTempFileName has already created an
        ' empty .tmp file, and the writer creates the .csv next to it.
        Dim FileName As String = IO.Path.ChangeExtension(IO.Path.GetTempFileName, ".csv")
        ' False overwrites any existing file. Encoding.UTF8 makes StreamWriter write a byte-order
        ' mark at the start of the file.
        Using Writer As New IO.StreamWriter(FileName, False, Text.Encoding.UTF8)
            Writer.WriteLine(String.Join(",", Table.Columns.Cast(Of DataColumn).Select(Function(c) CsvField(c.ColumnName))))
            ' Rows come from the grid's DefaultView, so the file follows that view's current sort
            ' and filter rather than the table's stored order.
            For Each Row As DataRowView In XVM.DefaultView
                ' Database nulls become empty quoted fields; every other value is written with its
                ' default ToString.
                Writer.WriteLine(String.Join(",", Row.Row.ItemArray.Select(Function(v) CsvField(If(v Is DBNull.Value, "", v.ToString)))))
            Next
        End Using
        Process.Start(FileName)
    End Sub

    ''' <summary>
    ''' Quotes every field and doubles each quote inside it, so commas and line breaks stay within
    ''' the field. For example, He said "hi" becomes "He said ""hi""".
    ''' </summary>
    Private Shared Function CsvField(Value As String) As String
        Return """" & Value.Replace("""", """""") & """"
    End Function

End Class
