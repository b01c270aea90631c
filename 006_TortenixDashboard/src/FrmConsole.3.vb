' Builds and drives the console's navigation: ribbon tool clicks, explorer-bar clicks, task-panel
' clicks and grid double-clicks are turned into calls to RequestFunction or DisplayForm, or into
' built-in commands. UpdateMenu rebuilds the menus. It strips the ribbon back to its fixed tabs,
' empties popup menus and explorer-bar groups, and reloads the embedded Menu.config into
' FunctionListDoc. PopulateFunctionList then walks that XML to build band menus, ribbon tabs and
' active-panel entries, and adds favourites the user has rights to. State shared across these
' methods includes LoadedFunctionList, ActivePanelItemList, CurMenuFunctionKey and IncludeArchive,
' which the builders fill and the click handlers read.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml
Imports Tortenix.DataObject.Models
Imports System.Linq
Imports Newtonsoft.Json
Imports Tortenix.Models
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Infragistics
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.Appearance
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar

Partial Friend Class frmConsole
    Inherits CoreV4.frmBase
#Region "Class Level Variables"
    ''' <summary>
    ''' Holds every ribbon and popup tool by key, so favourites and the Archive toggle look tools up
    ''' here by function key; WithEvents lets the Handles clause below bind ToolClick.
    ''' </summary>
    Public WithEvents MenuDockingManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ''' <summary>
    ''' Explorer bar whose groups UpdateMenu clears; a click on a group fills tlpActiveBar from
    ''' ActivePanelItemList.
    ''' </summary>
    Public WithEvents ActiveBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
#End Region
#Region "Menu Events"

    ''' <summary>
    ''' Every click must pass the login check first. Keys that RibbonExtender does not handle are
    ''' dispatched in this order: definition-file extensions found in the key, then the fixed
    ''' command keys, and any other key is passed whole to RequestFunction.
    ''' </summary>
    Private Sub MenuDockingManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles MenuDockingManager.ToolClick

        ' On a failed login ForceClose is raised before Close, and the handler exits without
        ' acting on the clicked tool.
        If CheckForLoginOK() = False Then
            ForceClose = True
            Me.Close()
            Exit Sub
        End If
        ' Only clicks that pass the login check refresh the activity time and pause the welcome
        ' advert.
        LastActivityDateStamp = Now
        TortenixDashboardWelcome.PauseAdvert()

        ' A True result means the standard menu consumed the key, so nothing below runs.
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Dim ndx As Int16 = InStr(1, e.Tool.Key, "/")

            Dim formKey As String = e.Tool.Key

            ' The key is lowercased, so the match ignores case, and InStr finds the extension
            ' anywhere in the key (e.g. "Sales.RPTX" matches at position 6, a nonzero and so True
            ' value). The tool's Tag, not its key, is what is handed to the Insight form.
            If InStr(1, e.Tool.Key.ToLower, ".rptx") Then
                Dim tag As String = e.Tool.SharedProps.Tag
                Try
                    ' A missing assembly is reported as the add-in not being installed; any other
                    ' exception is shown with its own message.
                    Dim frm As New Insight.frmAnalysis
                    frm.DisplayReportDefinition(tag)
                Catch ex As IO.FileNotFoundException
                    CoreFunctions.ShowErrorMessage("TortenixInsight is not Installed on this PC", "Run tortenix.Insight")
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Display Report Definition")
                End Try
            ElseIf InStr(1, e.Tool.Key.ToLower, ".ltrx") Then
                Dim tag As String = e.Tool.SharedProps.Tag
                Try
                    Dim frm As New Insight.frmAnalysis
                    frm.DisplayReportDefinition(tag)
                Catch ex As IO.FileNotFoundException
                    CoreFunctions.ShowErrorMessage("TortenixInsight is not Installed on this PC", "Run tortenix.Insight")
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Display Report Definition")
                End Try
            ElseIf InStr(1, e.Tool.Key.ToLower, ".lblx") Then
                Dim tag As String = e.Tool.SharedProps.Tag
                Try
                    Dim frm As New Insight.frmAnalysis
                    frm.DisplayLabelDefinition(tag)
                Catch ex As IO.FileNotFoundException
                    CoreFunctions.ShowErrorMessage("TortenixInsight is not Installed on this PC", "Run tortenix.Insight")
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Display Label Definition")
                End Try
            ElseIf InStr(1, e.Tool.Key.ToLower, ".defx") Then
                Dim tag As String = e.Tool.SharedProps.Tag
                Try
                    Dim frm As New Insight.frmAnalysis
                    frm.DisplayQueryDefinition(tag)
                Catch ex As IO.FileNotFoundException
                    CoreFunctions.ShowErrorMessage("TortenixInsight is not Installed on this PC", "Run tortenix.Insight")
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Display Query Definition")
                End Try
            Else
                ' Unlike the task panel handler, the whole key is used here with nothing cut at
                ' "/".
                Select Case formKey
                    Case "AboutTortenix"
                        Dim FrmAbout As New frmAbout
                        FrmAbout.ShowDialog()
                        FrmAbout.Dispose()
                    Case "SupportTicket"
                        TortenixUpdateInstance.DisplaySupportTickets()
                    Case "Quit"
                        Me.Close()
                    Case "TortenixToday"
                        ' Layout is suspended while both the display tab and the ribbon tab
                        ' change, so the form redraws once.
                        SuspendFormLayout()
                        tcDisplay.SelectedTab = tcDisplay.Tabs("TodayPage")
                        MenuDockingManager.Ribbon.SelectedTab = MenuDockingManager.Ribbon.Tabs("Home")
                        ResumeFormLayout()
                    Case "MyDetails"
                        DisplayForm("Users", CurrenttblUser.UserID, formDisplayType.Dialog)
                    Case "Tasks"
                        tcDisplay.SuspendLayout()
                        ' Toggles the task bar's second panel each time, showing it if hidden and
                        ' hiding it if shown.
                        SplitTaskBar.Panel2Collapsed = Not SplitTaskBar.Panel2Collapsed
                        tcDisplay.ResumeLayout(True)
                    Case "ShowGroups"
                        ' ShowGroups and ListItems do nothing until a function is current; both
                        ' save the grid's groupings before changing the view.
                        If CurMenuFunctionKey.Length > 0 Then
                            SuspendFormLayout()
                            SaveGroupings()
                            DefineOutLookDisplay()
                            ResumeFormLayout()
                        End If
                    Case "ListItems"
                        If CurMenuFunctionKey.Length > 0 Then
                            SuspendFormLayout()
                            SaveGroupings()
                            ' Sorted columns are cleared and a vertical view style is set so
                            ' DisplayLines repopulates a plain ungrouped list.
                            dgList.DisplayLayout.Bands(0).SortedColumns.Clear()
                            dgList.DisplayLayout.ViewStyleBand = ViewStyleBand.Vertical
                            CoreV4.Common.PluginDefinition.DisplayLines(CurMenuFunctionKey, CurMenuSubFunctionKey, dgList)
                            ResumeFormLayout()
                        End If
                    Case "Archive"
                        ' The image and caption name the next action: once archived records are
                        ' included the button reads "Hide Archive", and the reverse when excluded.
                        If IncludeArchive Then
                            IncludeArchive = False
                            MenuDockingManager.Tools("Archive").SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("ShowArchive")
                            MenuDockingManager.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("ShowArchive")
                            MenuDockingManager.Tools("Archive").SharedProps.Caption = "Show Archive"

                        Else
                            IncludeArchive = True
                            MenuDockingManager.Tools("Archive").SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("HideArchive")
                            MenuDockingManager.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("HideArchive")
                            MenuDockingManager.Tools("Archive").SharedProps.Caption = "Hide Archive"

                        End If
                        ' Both data sources are cleared before the current function is requested
                        ' again, so the list reloads with the new IncludeArchive value.
                        dgList.DataSource = Nothing
                        cboRecordList.DataSource = Nothing
                        RequestFunction(CurMenuFunctionKey, Nothing)
                    Case "Refresh"
                        ' Re-runs the current function with no argument to reload its list.
                        RequestFunction(CurMenuFunctionKey, Nothing)
                    Case "TipOfTheDay"
                        Dim frmTipOfTo As New frmTipOfTheDay
                        frmTipOfTo.ShowDialog()
                    Case "NewItem"

                        ' Guid.Empty as the record ID opens the current function's properties form
                        ' for a new record.
                        DisplayForm(CurMenuFunctionKey, Guid.Empty,
                                CoreV4.formDisplayType.Properties)

                    Case "Display"
                        ' Opens a record only when the combo holds a Guid; a Nothing or non-Guid
                        ' value is ignored.
                        If Not cboRecordList.Value Is Nothing Then
                            If cboRecordList.Value.GetType Is GetType(Guid) Then DisplayForm(CurMenuFunctionKey, cboRecordList.Value, CoreV4.formDisplayType.Properties)
                        End If
                    Case Else
                        RequestFunction(formKey, Nothing)
                End Select
            End If
        End If

    End Sub

#End Region

#Region "Subs to handle Active Panel"

    ''' <summary>
    ''' Switches to the ActiveBar tab and rebuilds tlpActiveBar with one row per ActivePanelItem
    ''' whose ActiveBarKey equals the clicked group's key: an icon, a link tagged with the function
    ''' key, and a description. The table is hidden and suspended during the rebuild so it appears
    ''' once, complete.
    ''' </summary>
    Private Sub ActiveBar_GroupClick(sender As Object, e As GroupEventArgs) Handles ActiveBar.GroupClick

        tcDisplay.BeginInit()
        tcDisplay.SelectedTab = tcDisplay.Tabs("ActiveBar")
        tlpActiveBar.Visible = False
        tlpActiveBar.SuspendLayout()

        ' The controls are copied with ToList first, because disposing a child removes it from the
        ' Controls collection that would otherwise be changing mid-loop.
        For Each oldControl As Control In tlpActiveBar.Controls.Cast(Of Control)().ToList()
            oldControl.Dispose()
        Next
        tlpActiveBar.Controls.Clear()
        ' RowCount is taken from the whole list, not from the matching items, so rows past the
        ' last match stay empty.
        tlpActiveBar.RowCount = ActivePanelItemList.Count
        Dim rowNum As Integer = 0

        For Each activePanelItem As ActivePanelItem In ActivePanelItemList
            If activePanelItem.ActiveBarKey = e.Group.Key Then
                tlpActiveBar.RowStyles.Add(New RowStyle(SizeType.AutoSize, 80))

                Dim Image As New PictureBox
                Image.Dock = DockStyle.Fill
                ' The icon resource name is the function's IconName plus "32"; e.g. IconName
                ' "Orders" loads resource "Orders32".
                Image.Image = My.Resources.ResourceManager.GetObject(LoadedFunctionList.Item(activePanelItem.FunctionKey).IconName & "32")
                tlpActiveBar.Controls.Add(Image, 0, rowNum)

                Dim Linklabel As New LinkLabel
                Linklabel.AutoSize = True
                Linklabel.Dock = DockStyle.Fill
                InboxControlStyler1.SetStyleSettings(Linklabel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.Default))
                Linklabel.Text = activePanelItem.Link
                ' The function key rides in Tag so CommonTask_LinkClicked can tell which function
                ' the link opens.
                Linklabel.Tag = activePanelItem.FunctionKey

                tlpActiveBar.Controls.Add(Linklabel, 1, rowNum)

                Dim Desc As New Infragistics.Win.Misc.UltraLabel
                Desc.Dock = DockStyle.Fill
                Desc.Text = activePanelItem.Desc
                tlpActiveBar.Controls.Add(Desc, 2, rowNum)

                ' Each new link gets its own handler; the previous links were disposed above.
                AddHandler Linklabel.LinkClicked, AddressOf CommonTask_LinkClicked

                ' Each matched row is fixed at 60 pixels high rather than sized to its content.
                tlpActiveBar.RowStyles(rowNum).SizeType = SizeType.Absolute
                tlpActiveBar.RowStyles(rowNum).Height = 60
                rowNum += 1
            End If
        Next
        tlpActiveBar.Visible = True
        tlpActiveBar.ResumeLayout()
        tcDisplay.EndInit()
    End Sub

    ''' <summary>
    ''' Explorer-bar items are forwarded by key; an item with no key is ignored.
    ''' </summary>
    Private Sub ActiveBar_ItemClick(sender As Object, e As ItemEventArgs) Handles ActiveBar.ItemClick

        If Not e.Item.Key Is Nothing Then
            RequestFunction(e.Item.Key, Nothing)
        End If
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Picking a record in the combo clears the grid selection so the two controls do not show
    ''' different records as selected.
    ''' </summary>
    Private Sub cboRecordList_ValueChanged(sender As System.Object, e As System.EventArgs) Handles cboRecordList.ValueChanged
        dgList.Selected.Rows.Clear()
    End Sub

#End Region

#Region "Form Level Events"


    ''' <summary>
    ''' The key is cut at its first "/" before the request; e.g. "Orders/Open" gives IndexOf 6, and
    ''' Mid(key, 1, 6) returns "Orders". The item's Tag is passed as the second argument.
    ''' </summary>
    Private Sub TortenixTaskPanel_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles TortenixTaskPanel.ItemClick
        If Not RibbonExtender.ProcessStandardmenu(e.Item.Key) Then
            Dim FormKey As String = e.Item.Key
            If FormKey.IndexOf("/") >= 0 Then FormKey = Mid(FormKey, 1, FormKey.IndexOf("/"))
            RequestFunction(FormKey, e.Item.Tag)
        End If
    End Sub


    ''' <summary>
    ''' The first cell of the row is used as the record ID for the current function; any exception
    ''' from reading it or opening the form is caught and ignored, so nothing is shown.
    ''' </summary>
    Private Sub dgList_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgList.DoubleClickRow

        Try
            DisplayForm(CurMenuFunctionKey, e.Row.Cells(0).Value, formDisplayType.Properties)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Group-by rows start expanded so a grouped list shows its records without extra clicks.
    ''' </summary>
    Private Sub dgList_InitializeGroupByRow(sender As Object, e As InitializeGroupByRowEventArgs) Handles dgList.InitializeGroupByRow
        e.Row.Expanded = True
    End Sub


#End Region
    ''' <summary>
    ''' The table is redrawn on every scroll.
    ''' </summary>
    Private Sub tlpActiveBar_Scroll(sender As Object, e As ScrollEventArgs) Handles tlpActiveBar.Scroll
        tlpActiveBar.Refresh()
    End Sub
#Region "Menu Subs"

    ''' <summary>
    ''' Rebuilds the whole menu: clears the cached function and active-panel lists, removes every
    ''' ribbon tab except Home, Records and Help, empties all popup menus and explorer-bar groups,
    ''' then reloads Menu.config and repopulates.
    ''' </summary>
    Public Sub UpdateMenu()

        CacheList.LastUpdate = Now.AddMinutes(-1)
        ActivePanelItemList.Clear()
        LoadedFunctionList.Clear()


        ' Tab keys are gathered first and removed afterwards, since removing tabs inside the For
        ' Each over Tabs would change the collection being enumerated.
        Dim RemoveTab As List(Of String) = New List(Of String)

        For Each tab As RibbonTab In MenuDockingManager.Ribbon.Tabs
            Select Case tab.Key
                Case "Home", "Records", "Help"
                Case Else
                    RemoveTab.Add(tab.Key)
            End Select
        Next

        'Remove from the collection

        For Each RemoveItem As String In RemoveTab

            MenuDockingManager.Ribbon.Tabs.Remove(RemoveItem)
        Next

        ' If Menu exists from before, remove it 
        For Each Tool As ToolBase In MenuDockingManager.Tools
            ' The exact type is compared, so only tools whose type is PopupMenuTool itself are
            ' emptied, not derived types.
            If Tool.GetType Is GetType(Infragistics.Win.UltraWinToolbars.PopupMenuTool) Then
                RemoveTools(Tool)
                DirectCast(Tool, PopupMenuTool).Tools.Clear()
            End If
        Next

        ActiveBar.Groups.Clear()

        Try
            ' Load Menu.config from resources into memory
            FunctionListDoc.Load(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType.Namespace & ".Menu.config"))


        Catch ex As XmlException
            ' A malformed file only shows a message; PopulateFunctionList still runs on whatever
            ' the document holds.
            ShowErrorMessage(ex.Message, "Load Menu Config")
        End Try

        PopulateFunctionList(FunctionListDoc)

    End Sub

    ''' <summary>
    ''' Empties nested popup menus depth-first, so each child menu's tools are cleared before the
    ''' parent's collection is.
    ''' </summary>
    Private Sub RemoveTools(Tool As PopupMenuTool)
        For Each subTool As ToolBase In Tool.Tools
            If subTool.GetType Is GetType(PopupMenuTool) Then
                RemoveTools(subTool)
            End If
        Next
        Tool.Tools.Clear()
    End Sub

    ''' <summary>
    ''' Passes each child of the document's top-level elements to a builder by lowercased name
    ''' ("bandmenu", "ribbonmenu", "activepanel"); other names are ignored. The same
    ''' AccessRightsList goes to every builder and later to the rights checks below. An XmlException
    ''' aborts before favourites and tab ordering.
    ''' </summary>
    Private Sub PopulateFunctionList(FunctionListDoc As XmlDocument)

        Dim AccessRightsList As List(Of tblUserGroup) = New List(Of tblUserGroup)
        Try


            'Process XmlNodes
            For Each xn As XmlNode In FunctionListDoc.ChildNodes
                Select Case xn.NodeType
                    Case XmlNodeType.Element
                        For Each xnode As XmlNode In xn.ChildNodes
                            Select Case xnode.Name.ToLower
                                Case "bandmenu"
                                    'Load the XmlNode to the the ultramenu
                                    BuildBandMenu(AccessRightsList, xnode)
                                Case "ribbonmenu"
                                    DecodeRibbon(AccessRightsList, xnode)
                                Case "activepanel"
                                    DecodeActivePanel(AccessRightsList, xnode)
                            End Select
                        Next
                End Select
            Next
        Catch ex As XmlException
            ShowErrorMessage(ex.Message, "Console")
            Exit Sub
        End Try


        Using usr As User = New User(ConnectionKey)
            'populate Ribbon
            If DirectCast(MenuDockingManager.Tools("Favorites"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Count = 0 Then

                TortenixTaskPanel.Groups(0).Items.Clear()

                Dim Favourites As List(Of String) = CoreFunctions.GetFavouriteFunctions()

                For Each Key As String In Favourites

                    ' A favourite is skipped unless its function was loaded from the menu file and
                    ' the user has rights to it.
                    If LoadedFunctionList.ContainsKey(Key) Then
                        If usr.AccessRights(Key, AccessRightsList) Then
                            Try
                                Dim Appearance As Appearance = New Appearance, AppearanceLarge As Appearance = New Appearance
                                Dim IconName As String = LoadedFunctionList.Item(Key).IconName
                                Appearance.Image = My.Resources.ResourceManager.GetObject(IconName & "16")
                                AppearanceLarge.Image = My.Resources.ResourceManager.GetObject(IconName & "32")
                                Dim ToolKey As String = Key
                                Dim FavTool As Infragistics.Win.UltraWinToolbars.ButtonTool
                                ' An existing tool with the same key is reused; otherwise a button
                                ' is created with the loaded function's name and its 16 and 32
                                ' icons.
                                If MenuDockingManager.Tools.Exists(ToolKey) Then
                                    FavTool = MenuDockingManager.Tools(ToolKey)
                                Else
                                    FavTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(ToolKey)

                                    FavTool.SharedProps.Caption = LoadedFunctionList.Item(Key).Name
                                    FavTool.SharedProps.AppearancesSmall.Appearance = Appearance
                                    FavTool.SharedProps.AppearancesLarge.Appearance = AppearanceLarge

                                    MenuDockingManager.Tools.Add(FavTool)
                                End If
                                ' The same key is added to the Favorites popup and, below, to the
                                ' first task-panel group, so both show the favourite.
                                DirectCast(MenuDockingManager.Tools("Favorites"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.AddTool(ToolKey)

                                Dim FavPanelItem As New UltraExplorerBarItem(ToolKey)
                                FavPanelItem.Text = FavTool.SharedProps.Caption
                                FavPanelItem.Settings.AppearancesSmall.Appearance = Appearance
                                FavPanelItem.Settings.AppearancesLarge.Appearance = AppearanceLarge
                                FavPanelItem.Settings.AppearancesLarge.Appearance.BackColorAlpha = Infragistics.Win.Alpha.Transparent
                                FavPanelItem.Settings.AppearancesSmall.Appearance.BackColorAlpha = Infragistics.Win.Alpha.Transparent
                                TortenixTaskPanel.Groups(0).Items.Add(FavPanelItem)

                            Catch ex As Exception

                            End Try

                        End If
                    End If
                Next
            End If

            For Each CommItem As UltraExplorerBarItem In TortenixTaskPanel.Groups("Communications").Items
                ' Communications items the user has no rights to stay visible but are disabled.
                If usr.AccessRights(CommItem.Key, AccessRightsList) = 0 Then
                    CommItem.Settings.Enabled = Infragistics.Win.DefaultableBoolean.False
                End If
            Next
        End Using


        ' The last tab is captured before any move. Help is placed after it, then ToolBand, if
        ' present, is placed after the same tab, which puts ToolBand directly before Help at the
        ' end.
        Dim TabCount As Integer = MenuDockingManager.Ribbon.Tabs.Count
        Dim LastTab As Infragistics.Win.UltraWinToolbars.RibbonTab = MenuDockingManager.Ribbon.Tabs(TabCount - 1)

        MenuDockingManager.Ribbon.Tabs("Help").Reposition(LastTab, Infragistics.Win.RelativePosition.After)
        If MenuDockingManager.Ribbon.Tabs.Exists("ToolBand") Then

            MenuDockingManager.Ribbon.Tabs("ToolBand").Reposition(LastTab, Infragistics.Win.RelativePosition.After)
        End If
        ' The document is released once the menus are built.
        FunctionListDoc = Nothing
    End Sub

    ''' <summary>
    ''' This overload only loads Menu.config into FunctionListDoc; it builds no menus.
    ''' </summary>
    Private Sub PopulateFunctionList()

        FunctionListDoc.Load(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType.Namespace & ".Menu.config"))

    End Sub

#End Region

End Class
