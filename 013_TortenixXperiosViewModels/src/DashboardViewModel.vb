''' <summary>
''' Dashboard dialog that switches between a dashboard view and a query view backed by an
''' ExtractDataViewModel, with dashboard parts held in a DashboardPartViewModelCollection.
''' InitialiseViewModel must run first, because the toolbar, visibility, data-load and command
''' methods dereference the children it creates. DashboardViewType is the shared state: the RunQuery
''' and Dashboard commands set it, and its setter toggles the extract view and refreshes the
''' toolbar. ShowToolBarTool reads it to show only the switch button and, in query mode, the extract
''' tools.
''' </summary>
Public Class DashboardViewModel
    Inherits DialogViewModel

    Public Enum DashboardViewTypeEnum
        Dashboard = 1
        Query = 2
    End Enum

#Region "Properties"

    ''' <summary>
    ''' Starts in Dashboard mode, so at first only RunQuery is offered and extract tools are hidden.
    ''' </summary>
    Private m_DashboardViewType As DashboardViewTypeEnum = DashboardViewTypeEnum.Dashboard
#End Region

    Public Property ExtractDataViewModel As ExtractDataViewModel
    Public Property DashboardPartViewModelCollection As DashboardPartViewModelCollection

    Public Overrides Sub InitialiseViewModel()

        '==== Child Views ====
        ExtractDataViewModel = New ExtractDataViewModel(Me, Me)
        DashboardPartViewModelCollection = New DashboardPartViewModelCollection(Me, Me, True)
        MyBase.InitialiseViewModel()

    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RunQuery",
                                                 .ToolBarToolTip = TortenixLanguage.GetLanguageString("RunQuery", "Run Query"),
                                                 .ButtonPath = "Query",
                                                 .ToolBarItemVisibleAction = Function()
                                                                                 Return ShowToolBarTool("RunQuery")
                                                                             End Function})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Dashboard",
                                                 .ToolBarToolTip = TortenixLanguage.GetLanguageString("Dashboard", "Dashboard"),
                                                 .ButtonPath = "Dashboard",
                                                 .ToolBarItemVisibleAction = Function()
                                                                                 Return ShowToolBarTool("Dashboard")
                                                                             End Function})

        ' The extract view's toolbar items join this list; their visibility falls to the Case Else
        ' branch of ShowToolBarTool.
        MergeToolbars(ToolBarItems, ExtractDataViewModel.DefineMenuToolBar())

        Return ToolBarItems


    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim IsVisibile = MyBase.ShowToolBarTool(ToolBarItemKey)
        ' Only keys the base class leaves undecided (Nothing) are resolved here.
        If IsVisibile Is Nothing Then
            Select Case ToolBarItemKey
                Case "RunQuery"
                    ' Each mode shows only the button that leads to the other mode. In Dashboard
                    ' mode RunQuery gives True and Dashboard gives False; in Query mode it is the
                    ' reverse.
                    Return Me.DashboardViewType = DashboardViewTypeEnum.Dashboard
                Case "Dashboard"
                    Return Me.DashboardViewType = DashboardViewTypeEnum.Query
                Case Else
                    ' Any other key, such as a merged extract tool, is hidden in Dashboard mode
                    ' and left to the extract view in Query mode.
                    If Me.DashboardViewType = DashboardViewTypeEnum.Dashboard Then
                        Return False
                    Else
                        Return ExtractDataViewModel.ShowToolBarTool(ToolBarItemKey)
                    End If
            End Select

        End If
        Return IsVisibile
    End Function

    Public Property DashboardViewType As DashboardViewTypeEnum
        Get
            Return m_DashboardViewType
        End Get
        Set(value As DashboardViewTypeEnum)

            If ChangePropertyValue(m_DashboardViewType, value, "") Then
                RaisePropertyChanged("DashboardViewType")
                ' The extract view is visible only in Query mode, and the toolbar refresh follows
                ' so the buttons match the new mode.
                ExtractDataViewModel.ViewIsVisible = (value = DashboardViewTypeEnum.Query)
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Dim ServerReplyContext = Await ExtractDataViewModel.InitialiseDataloadAsync()
        ServerReplyContext = Await DashboardPartViewModelCollection.InitialiseDataloadAsync()
        ' Closing the extract view goes through the property setter back to Dashboard mode, which
        ' also hides the extract view.
        ExtractDataViewModel.CloseAction = Sub() DashboardViewType = DashboardViewTypeEnum.Dashboard

        ServerReplyContext = Await MyBase.InitialiseDataloadAsync()
        Return ServerReplyContext
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim CommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        ' The base handler runs first; only commands it leaves unprocessed reach the Select Case
        ' below.
        If CommandReply.CommandProcessed Then Return CommandReply
        Select Case CStr(Param)
            Case "RunQuery"
                Me.DashboardViewType = DashboardViewTypeEnum.Query
                CommandReply = New CommandReplyContext(True)
                Return CommandReply
            Case "Dashboard"
                Me.DashboardViewType = DashboardViewTypeEnum.Dashboard
                CommandReply = New CommandReplyContext(True)
                Return CommandReply
            Case Else
                Dim LocalReply = Await ExtractDataViewModel.ProcessCommandAsync(Param)
                ' Commands that the extract view answers with Nothing go on to
                ' ProcessCommunicationCommandAsync.
                If LocalReply Is Nothing Then LocalReply = Await ProcessCommunicationCommandAsync(CStr(Param))
                CommandReply = LocalReply
        End Select
        Return CommandReply
    End Function

End Class
