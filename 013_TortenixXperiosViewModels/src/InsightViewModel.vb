' Drives an Insight window: it holds the open workspace view models as tabs, builds a fixed
' toolbar, and routes toolbar button presses to the selected workspace or to its current document.
' The toolbar list is created on first read, each item's visibility delegate calls
' ShowToolBarTool, and RequestToolbarRefresh re-evaluates all of them after anything that changes
' the tab, section, page or view mode. DisplayReportAsync adds a data workspace for a report,
' fills in its runtime fields and images, and generates it while ProgressStage reports the stage.
' It then selects the new tab. The Popout action builds a second instance from this one's
' workspace list and tab index and shows it through the window loader resolved from Bootstrapper.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.InsightDocumentDefinition

Public Class InsightViewModel
  Inherits BaseViewModel

  Public ReadOnly Property WindowIcon As String = "M8.8125,36.3745803833008L16.6875,36.3745803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
  Private m_CloseAction As System.Action
  ''' <summary>
  ''' Callback supplied by the hosting window; ViewMenuButtonCommandExecute invokes it for the Exit
  ''' key, so it has to be set before that button can be pressed.
  ''' </summary>
  Public Property CloseAction As System.Action
    Get
      Return Me.m_CloseAction
    End Get
    Set(value As System.Action)
      If Me.ChangePropertyValue(Me.m_CloseAction, value, "") = True Then
        Me.RaisePropertyChanged("CloseAction")
      End If
    End Set
  End Property
  ''' <summary>
  ''' DisplayWorkspaces and DisplayWelcome are always opposites, both decided by whether any
  ''' workspace is present; the constructor adds a welcome workspace, so a fresh instance starts
  ''' with a count of one.
  ''' </summary>
  Public ReadOnly Property DisplayWorkspaces As Boolean
    Get
      If Me.InsightWorkspaceViewModels.Count > 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property DisplayWelcome As Boolean
    Get
      If Me.InsightWorkspaceViewModels.Count > 0 Then
        Return False
      Else
        Return True
      End If
    End Get
  End Property

  Private m_InsightWorkspaceViewModels As New ObservableCollection(Of IInsightWorkspaceViewModel)
  Public Property InsightWorkspaceViewModels As ObservableCollection(Of IInsightWorkspaceViewModel)
    Get
      Return Me.m_InsightWorkspaceViewModels
    End Get
    Set(value As ObservableCollection(Of IInsightWorkspaceViewModel))
      ' Also re-announces DisplayWorkspaces and DisplayWelcome, because both are computed from
      ' this collection.
      If Me.ChangePropertyValue(Me.m_InsightWorkspaceViewModels, value, "") = True Then
        Me.RaisePropertyChanged("InsightWorkspaceViewModels")
        Me.RaisePropertyChanged("DisplayWorkspaces")
        Me.RaisePropertyChanged("DisplayWelcome")
      End If
    End Set
  End Property

  Private m_SelectedTabIndex As Integer
  ''' <summary>
  ''' Index into InsightWorkspaceViewModels that CurrentInsightWorkspaceViewModel reads; a changed
  ''' value refreshes the toolbar because the visible buttons depend on the selected workspace's
  ''' document.
  ''' </summary>
  Public Property SelectedTabIndex As Integer
    Get
      Return Me.m_SelectedTabIndex
    End Get
    Set(value As Integer)
      If Me.ChangePropertyValue(Me.m_SelectedTabIndex, value, "") = True Then
        Me.RaisePropertyChanged("SelectedTabIndex")
        Me.RequestToolbarRefresh()
      End If
    End Set
  End Property

  Private m_ToolBarItems As ObservableCollection(Of ToolBarItem)
  ''' <summary>
  ''' Built on first read: DefineMenuToolBar assigns the field before RequestToolbarRefresh runs, so
  ''' the refresh's own read of this property finds the list and does not rebuild it.
  ''' </summary>
  Public ReadOnly Property ToolBarItems As ObservableCollection(Of ToolBarItem)
    Get
      If Me.m_ToolBarItems Is Nothing Then
        Me.DefineMenuToolBar()
        Me.RequestToolbarRefresh()
      End If
      Return Me.m_ToolBarItems
    End Get
  End Property

  ''' <summary>
  ''' Creates one ToolBarItem per key. The key is both what ViewMenuButtonCommandExecute switches on
  ''' and what each visibility lambda passes to ShowToolBarTool, so a new button needs matching
  ''' cases in both. Tooltips come from XperiosLanguage, with the English text as the fallback.
  ''' ButtonPath equals the key except for AddPivot, which uses PivotGrid; Exit and Popout have
  ''' none.
  ''' </summary>
  Private Sub DefineMenuToolBar()
    Me.m_ToolBarItems = New ObservableCollection(Of ToolBarItem)
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Exit", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Exit", "Exit Window"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Exit")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Popout", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Popout", "Pop-Out Window"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Popout")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "NewWorkspace", .ButtonPath = "NewWorkspace", .ToolBarToolTip = XperiosLanguage.GetLanguageString("NewWorkspace", "New Workspace"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("NewWorkspace")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OpenWorkspace", .ButtonPath = "OpenWorkspace", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenWorkspace", "Open Workspace"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("OpenWorkspace")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveWorkspace", .ButtonPath = "SaveWorkspace", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveWorkspace", "Save Workspace"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SaveWorkspace")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveWorkspaceAs", .ButtonPath = "SaveWorkspaceAs", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveWorkspaceAs", "Save Workspace As"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SaveWorkspaceAs")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OpenReport", .ButtonPath = "OpenReport", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenReport", "Open Report"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("OpenReport")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrintSection", .ButtonPath = "PrintSection", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PrintSection", "Print Section"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("PrintSection")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrintAllSections", .ButtonPath = "PrintAllSections", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PrintAllSections", "Print All Sections"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("PrintAllSections")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "NextSection", .ButtonPath = "NextSection", .ToolBarToolTip = XperiosLanguage.GetLanguageString("NextSection", "Next Section"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("NextSection")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrevSection", .ButtonPath = "PrevSection", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PrevSection", "Prev Section"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("PrevSection")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "NextPage", .ButtonPath = "NextPage", .ToolBarToolTip = XperiosLanguage.GetLanguageString("NextPage", "Next Page"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("NextPage")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "LastPage", .ButtonPath = "LastPage", .ToolBarToolTip = XperiosLanguage.GetLanguageString("LastPage", "Last Page"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("LastPage")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrevPage", .ButtonPath = "PrevPage", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PrevPage", "Prev Page"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("PrevPage")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "FirstPage", .ButtonPath = "FirstPage", .ToolBarToolTip = XperiosLanguage.GetLanguageString("FirstPage", "First Page"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("FirstPage")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZoomIn", .ButtonPath = "ZoomIn", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ZoomIn", "Zoom In"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ZoomIn")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZoomOut", .ButtonPath = "ZoomOut", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ZoomOut", "Zoom Out"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ZoomOut")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DesignMode", .ButtonPath = "DesignMode", .ToolBarToolTip = XperiosLanguage.GetLanguageString("DesignMode", "Switch to Design View"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("DesignMode")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewMode", .ButtonPath = "ViewMode", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewMode", "Switch to Display View"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ViewMode")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Excel", .ButtonPath = "Excel", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Excel", "Open with Excel"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Excel")})
    Me.m_ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddPivot", .ButtonPath = "PivotGrid", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddPivot", "Add Pivot Grid"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AddPivot")})
  End Sub

  Friend Enum ViewTypeEnum
    Home
    DataGrid
    InsightDocument
    Unknown
  End Enum

  Dim m_CurViewType As ViewTypeEnum
  Friend Property CurViewType As ViewTypeEnum
    Get
      Return Me.m_CurViewType
    End Get
    Set(value As ViewTypeEnum)
      If Me.ChangePropertyValue(Me.m_CurViewType, value, "") = True Then
        Me.RaisePropertyChanged("CurViewType")
      End If
    End Set
  End Property

  Dim m_IsPopout As Boolean
  ''' <summary>
  ''' Read by ShowToolBarTool to decide whether Exit is offered; the Popout action sets it on the
  ''' new instance it creates.
  ''' </summary>
  Public Property IsPopout As Boolean
    Get
      Return Me.m_IsPopout
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(Me.m_IsPopout, value, "") = True Then
        Me.RaisePropertyChanged("IsPopout")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing only for an empty list; otherwise it returns the item at SelectedTabIndex, so
  ''' that index has to point at an existing tab.
  ''' </summary>
  Public ReadOnly Property CurrentInsightWorkspaceViewModel As IInsightWorkspaceViewModel
    Get
      If Me.InsightWorkspaceViewModels.Count = 0 Then
        Return Nothing
      Else
        Return Me.InsightWorkspaceViewModels.Item(Me.SelectedTabIndex)
      End If
    End Get
  End Property

  Public ReadOnly Property CurrentDataWorkspace As InsightWorkspaceDataViewModel
    Get
      If Me.CurrentInsightWorkspaceViewModel.WorkspaceType = WorkspaceTypeEnum.Data Then
        Return CType(Me.CurrentInsightWorkspaceViewModel, InsightWorkspaceDataViewModel)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Reaches the document through the selected workspace. Only a Data workspace carries one, so the
  ''' welcome workspace or any other type yields Nothing, which ShowToolBarTool treats as having no
  ''' document tools.
  ''' </summary>
  Public ReadOnly Property CurrentInsightDocumentViewModel As IInsightDocumentViewModel
    Get
      If Me.CurrentInsightWorkspaceViewModel.WorkspaceType = WorkspaceTypeEnum.Data Then
        Dim dataWorkspace As InsightWorkspaceDataViewModel = DirectCast(Me.CurrentInsightWorkspaceViewModel, InsightWorkspaceDataViewModel)
        Return dataWorkspace.CurrentInsightDocumentViewModel
      Else
        Return Nothing
      End If
    End Get
  End Property


  Public Event Close(Sender As Object, e As EventArgs)

  ''' <summary>
  ''' Starts with the welcome workspace as the only tab, so SelectedTabIndex 0 has something to
  ''' point at.
  ''' </summary>
  Public Sub New()
    MyBase.New
    Me.InsightWorkspaceViewModels.Add(New InsightWorkspaceWelcomeViewModel)
  End Sub

  Dim m_ProgressStage As String
  Public Property ProgressStage As String
    Get
      Return Me.m_ProgressStage
    End Get
    Set(value As String)
      If Me.ChangePropertyValue(Me.m_ProgressStage, value, "") = True Then
        Me.RaisePropertyChanged("ProgressStage")
        Me.RaisePropertyChanged("ProgressVisible")
      End If
    End Set
  End Property
  ''' <summary>
  ''' True for any non-empty stage text. In Visual Basic a Nothing string compares equal to an empty
  ''' string, so the initial state also hides progress. The ProgressStage setter raises this name
  ''' because the value is computed.
  ''' </summary>
  Public ReadOnly Property ProgressVisible As Boolean
    Get
      Return Me.ProgressStage <> ""
    End Get
  End Property
#Region "Command definitions"

#Region "View Menu Button"
  Dim m_ViewMenuButtonCommand
  Public ReadOnly Property ViewMenuButtonCommand
    Get
      If Me.m_ViewMenuButtonCommand Is Nothing Then
        Dim comandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
        ' Created once through the ICommandFactory from Bootstrapper. The command parameter is the
        ' toolbar key string, and because CanExecute always returns True, which buttons are usable
        ' is left to the visibility rules in ShowToolBarTool.
        Me.m_ViewMenuButtonCommand = comandFactory.CreateCommandInstance(Sub(Param) ViewMenuButtonCommandExecute(Param), Function() ViewMenuButtonCommandCanExecute())
      End If
      Return Me.m_ViewMenuButtonCommand
    End Get
  End Property
  Private Function ViewMenuButtonCommandCanExecute() As Boolean
    Return True
  End Function
  ''' <summary>
  ''' Dispatches on the toolbar key passed as the command parameter. Document actions cast the
  ''' current document to the report or data-grid view model and rely on ShowToolBarTool showing
  ''' each button only for the matching document type. Keys with no case here, such as NewWorkspace
  ''' or OpenReport, do nothing.
  ''' </summary>
  Private Sub ViewMenuButtonCommandExecute(Param As Object)
    Dim PressedButton As String
    PressedButton = CType(Param, String)
    Select Case PressedButton
      Case "Exit"
        Me.CloseAction.Invoke()
      Case "Popout"
        ' The pop-out instance receives this window's workspace collection and selected tab.
        ' IsPopout is set first so Exit is offered there, and the collection is set before
        ' SelectedTabIndex because that setter's toolbar refresh reads the workspaces.
        Dim d = New InsightViewModel() With {.IsPopout = True, .InsightWorkspaceViewModels = InsightWorkspaceViewModels, .SelectedTabIndex = SelectedTabIndex}
        ' An index equal to the new instance's default of 0 raises no change, so this explicit
        ' refresh makes sure the pop-out toolbar is evaluated.
        d.RequestToolbarRefresh()
        Dim windowLoader = CType(Bootstrapper.Resolve(GetType(IInsightWindowLoader)), IInsightWindowLoader)
        windowLoader.DisplayInsightWindow(d)
      Case "PrevSection"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        ' The section index moves with no bound here. NextSection and PrevSection are only visible
        ' while another section exists in that direction, and the refresh re-evaluates this after
        ' the move.
        DocumentVM.CurrentInsightDocumentDataIDX -= 1
        RequestToolbarRefresh()
      Case "NextSection"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        DocumentVM.CurrentInsightDocumentDataIDX += 1
        RequestToolbarRefresh()
      Case "PrintSection"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        Dim windowLoader = CType(Bootstrapper.Resolve(GetType(IInsightWindowLoader)), IInsightWindowLoader)
        ' PrintSection passes the current section index, while PrintAllSections passes -1 to the
        ' same Print call.
        windowLoader.Print(Me, DocumentVM.CurrentInsightDocumentDataIDX)
      Case "PrintAllSections"
        Dim windowLoader = CType(Bootstrapper.Resolve(GetType(IInsightWindowLoader)), IInsightWindowLoader)
        windowLoader.Print(Me, -1)
      Case "NextPage"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        ' Advances only while a rendered document exists and another page follows. With 3 pages (0
        ' to 2) and PageNo 2, the test 2 < 2 fails and nothing changes.
        If DocumentVM.CurrentInsightRenderDocument IsNot Nothing AndAlso DocumentVM.PageNo < DocumentVM.CurrentInsightRenderDocument.Pages.Count - 1 Then
          DocumentVM.PageNo += 1
          RequestToolbarRefresh()
        End If
      Case "PrevPage"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        ' Stops at page 0, the first zero-based page.
        If DocumentVM.PageNo > 0 Then
          DocumentVM.PageNo -= 1
          RequestToolbarRefresh()
        End If
      Case "LastPage"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        ' Jumps to the last zero-based page, Count - 1. ShowToolBarTool shows LastPage only under
        ' the same rendered-document and page checks as NextPage.
        DocumentVM.PageNo = (DocumentVM.CurrentInsightRenderDocument.Pages.Count - 1)
        RequestToolbarRefresh()
      Case "FirstPage"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        DocumentVM.PageNo = 0
        RequestToolbarRefresh()
      Case "ZoomIn"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        ' Zoom moves in steps of 0.1, for example from 1.0 to 1.1. No refresh follows because the
        ' zoom buttons stay visible in both view modes.
        DocumentVM.Zoom += 0.1
      Case "ZoomOut"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        DocumentVM.Zoom -= 0.1
      Case "DesignMode"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        ' Switching mode swaps the whole button set, so the refresh is required: in EditMode only
        ' ViewMode and the zoom buttons stay visible.
        DocumentVM.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        RequestToolbarRefresh()
      Case "ViewMode"
        Dim DocumentVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
        DocumentVM.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        RequestToolbarRefresh()
      Case "AddPivot"
        ' AddPivot acts on the selected workspace, cast to the data workspace, rather than on the
        ' document.
        Dim WorkspaceVM As InsightWorkspaceDataViewModel = CType(Me.CurrentInsightWorkspaceViewModel, InsightWorkspaceDataViewModel)
        WorkspaceVM.AddPivotGrid()
      Case "Excel"
        Dim DocumentVM As InsightDocumentDataGridViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentDataGridViewModel)
        BaseViewModel.ExportGridToExcel(DocumentVM)
    End Select
  End Sub
#End Region

#End Region

  ''' <summary>
  ''' Decides the visibility of one toolbar key, and an empty workspace list hides everything. The
  ''' first Select handles window-level keys, but when a document is current, the document-type
  ''' Select below assigns Value for every key. The earlier answers, including Exit in a pop-out,
  ''' therefore stand only when no document is current.
  ''' </summary>
  Public Function ShowToolBarTool(ToolBarItemKey As String) As Boolean
    Dim Value As Boolean

    Value = False
    If Me.InsightWorkspaceViewModels.Count = 0 Then
      Return False
    End If

    Select Case ToolBarItemKey
      Case "Exit"
        If Me.IsPopout Then
          Value = True
        End If
      Case "Popout"
        Value = False
      Case "OpenReport"
        Value = False
      Case "NewWorkspace"
        Value = False
      Case "OpenWorkspace"
        Value = False
      Case "SaveWorkspaceAs"
        Value = False
    End Select
    If Me.CurrentInsightDocumentViewModel Is Nothing = False Then
      Select Case Me.CurrentInsightDocumentViewModel.TortenixDocumentType
        Case IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
          Dim ReportVM As InsightDocumentReportViewModel = CType(Me.CurrentInsightDocumentViewModel, InsightDocumentReportViewModel)
          ' In ViewMode a report shows navigation, print, zoom and DesignMode buttons, each
          ' limited by section and page position; any other mode shows only ViewMode and zoom.
          If ReportVM.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Select Case ToolBarItemKey
              Case "NextSection"
                ' Example: with 3 sections and index 1, the test 1 < 2 shows NextSection; at index
                ' 2 it hides.
                If ReportVM.CurrentInsightDocumentDataIDX < ReportVM.InsightDocumentDataList.Count - 1 Then
                  Value = True
                Else
                  Value = False
                End If
              Case "PrevSection"
                If ReportVM.CurrentInsightDocumentDataIDX > 0 Then
                  Value = True
                Else
                  Value = False
                End If
              Case "PrintSection"
                ' Besides answering visibility, this rewrites the PrintSection tooltip: Print
                ' Report for a single section, Print Report Section for several. Reading
                ' ToolBarItems here also works during the first build, because the field is
                ' already assigned by then.
                Dim value2 As String = "Print Report"
                If ReportVM.InsightDocumentDataList.Count > 1 Then
                  value2 = "Print Report Section"
                End If
                Me.ToolBarItems.Where(Function(x) x.ToolBarItemKey = ToolBarItemKey).FirstOrDefault.ToolBarToolTip = value2
                Value = True
              Case "PrintAllSections"
                ' Printing all sections is offered only when there is more than one section.
                If ReportVM.InsightDocumentDataList.Count > 1 Then
                  Value = True
                Else
                  Value = False
                End If
              Case "NextPage", "LastPage"
                If ReportVM.CurrentInsightRenderDocument IsNot Nothing AndAlso ReportVM.PageNo < ReportVM.CurrentInsightRenderDocument.Pages.Count - 1 Then
                  Value = True
                Else
                  Value = False
                End If
              Case "PrevPage", "FirstPage"
                ' PrevPage and FirstPage hide on page 0 and show on any later page.
                If ReportVM.PageNo = 0 Then
                  Value = False
                Else
                  Value = True
                End If
              Case "ZoomIn", "ZoomOut"
                Value = True
              Case "DesignMode"
                Value = True
              Case Else
                Value = False
            End Select
          Else
            Select Case ToolBarItemKey
              Case "ViewMode"
                Value = True
              Case "ZoomIn", "ZoomOut"
                Value = True
              Case Else
                Value = False
            End Select
          End If
        ' A data document shows only the Excel export and AddPivot buttons.
        Case IInsightDocumentViewModel.TortenixDocumentTypeEnum.Data
          Select Case ToolBarItemKey
            Case "Excel"
              Value = True
            Case "AddPivot"
              Value = True
            Case Else
              Value = False
          End Select
        Case Else
          Value = False
      End Select
    End If
    Return Value
  End Function

  ''' <summary>
  ''' Re-evaluates each item's visibility, which calls back into ShowToolBarTool, and its tooltip.
  ''' It then raises change notifications so bindings reread the list.
  ''' </summary>
  Public Sub RequestToolbarRefresh()
    For Each Item As ToolBarItem In Me.ToolBarItems
      Item.SetVisibility()
      Item.SetTooltip()
    Next
    Me.RaisePropertyChanged("TabList")
    Me.RaisePropertyChanged("ToolBarItems")
  End Sub

  Protected Friend Sub RefreshDocumentMenu()
  End Sub
  ''' <summary>
  ''' Opens a report in a new data workspace and returns True once its pages are created. A missing
  ''' definition stream or a zero record count shows an error and returns False before any workspace
  ''' is added. A later failure removes the added workspace, clears the progress text and returns
  ''' False.
  ''' </summary>
  Public Async Function DisplayReportAsync(Rep As TortenixReport) As Task(Of Boolean)
    If Rep.ReportDefinitionStream Is Nothing Then
      BaseViewModel.DisplayErrorMessage("Display Report", "You have passed a blank Report Definition - Check that it has been Embedded", True)
      Return False
    ElseIf Rep.RecordCount = 0 Then
      BaseViewModel.DisplayErrorMessage("Display Report", "There are no items to display", True)
      Return False
    End If
    Dim CurWorkspace As InsightWorkspaceDataViewModel = Nothing
    Try
      Dim WsName As String = Rep.ReportDefinitionName & " - Collection"
      Dim suffixCount As Integer = 0
      Dim exists As Boolean = True
      ' Rescans from the start after each rename until no title matches. Example: with Sales -
      ' Collection and Sales - Collection(1) open, the first pass moves to (1), the second to (2),
      ' and the third finds no match.
      Do While exists
        exists = False
        For Each WsVM In Me.InsightWorkspaceViewModels
          If WsVM.Title = WsName Then
            suffixCount += 1
            WsName = Rep.ReportDefinitionName & " - Collection" & "(" & suffixCount & ")"
            exists = True
            Exit For
          End If
        Next
      Loop

      ' The workspace is added before generation so that the failure branch and the catch block
      ' can remove it again; CurWorkspace stays Nothing until it is constructed, which the catch
      ' checks.
      CurWorkspace = New InsightWorkspaceDataViewModel(Me)
      Me.InsightWorkspaceViewModels.Add(CurWorkspace)
      Dim ReportVM = CurWorkspace.AddReport(Rep)
      CurWorkspace.Title = WsName
      ' Copies runtime values only for local fields that the design defines and the report
      ' supplies; other fields keep their design values, and extra runtime keys are ignored.
      For Each locfield In ReportVM.Design.asReport.LocalFieldDefinitions.Keys
        If Rep.RunTimeLocalFields.ContainsKey(locfield) Then
          ReportVM.Design.asReport.LocalFieldDefinitions.Item(locfield).DataValue = Rep.RunTimeLocalFields.Item(locfield)
        End If
      Next
      ' Matches runtime images to design images by ImageName, not by dictionary key, and every
      ' design image with that name receives the same byte array.
      For Each localImage In Rep.RunTimeLocalImages.Keys
        For Each availImage In ReportVM.Design.asReport.AvailableImages.Keys
          If ReportVM.Design.asReport.AvailableImages.Item(availImage).ImageName = localImage Then
            ReportVM.Design.asReport.AvailableImages.Item(availImage).ImageArray = Rep.RunTimeLocalImages.Item(localImage)
          End If
        Next
      Next
      ' The sort order comes from the report design and is set on the workspace before generation
      ' reads its data source and filter.
      CurWorkspace.Sort = ReportVM.Design.GetSortOrder
      Me.ProgressStage = "Analysing Data "
      ' The stage text stays visible while generation is awaited, and is cleared once pages are
      ' created or when generation fails.
      If Await ReportVM.GenerateReportAsync(CurWorkspace.Datasource, CurWorkspace.Filter) Then
        Me.ProgressStage = "Creating Report "
        ReportVM.CreatePages(CurWorkspace.RecordCount)
        Me.ProgressStage = ""
        ' Selects the new tab, which is last because it was appended. The explicit refresh also
        ' covers the case where that index was already selected, so the setter raised nothing.
        Me.SelectedTabIndex = Me.InsightWorkspaceViewModels.Count - 1
        Me.RequestToolbarRefresh()
        Return True
      Else
        Me.ProgressStage = ""
        Me.InsightWorkspaceViewModels.Remove(CurWorkspace)
        Return False
      End If
    Catch ex As Exception
      Me.ProgressStage = ""
      If CurWorkspace IsNot Nothing Then
        Me.InsightWorkspaceViewModels.Remove(CurWorkspace)
      End If
      BaseViewModel.DisplayErrorMessage("Display Data", ex, True)
      Return False
    End Try
  End Function

End Class
