' Builds the console's ribbon buttons from XML menu definitions and routes clicked menu keys to
' forms or to plugin record lists. Ribbon loading filters each definition by product,
' subscription, the user's access rights and plugin state, reuses one shared button tool per key
' and records every included function in LoadedFunctionList. A click is checked for login and
' database version, offered to the standard menu handler, then either opens a fixed form or loads
' plugin lines into dgList. Before a plugin list replaces the grid, the outgoing key's grid view
' style and sort columns are stored in DisplaySettings, and they are restored for the incoming
' key.
Imports System.Xml
Imports Tortenix.Models
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.enumDocumentType
Imports Tortenix.Core.Manager.DataObject
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.IO
Imports Tortenix.CoreV4.Model
Imports System.Windows
Imports System.ComponentModel
Imports Tortenix.DataObject
Imports Tortenix.CoreV4.frmClosableTabs
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4.Manager

Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports Infragistics.Win.UltraWinSchedule
Imports Tortenix.Connector
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Insight.Common
Imports Tortenix.Insight

Partial Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Reads one menu-item node: child elements are handed to DecodeTab first, then the node's own
    ''' attributes define a button that is added to ParentTool if the user may use it.
    ''' </summary>
    Private Sub DecodeRibbonGroupItems(ByVal tblUserGroupList As List(Of tblUserGroup), ByVal ParentTool As Object, ByVal xml As XmlNode)
        Dim IsFirstInGroup As Boolean
        Dim attribute As XmlAttribute
        Dim Category As String = ""
        Dim FunctionName As String = ""
        Dim FunctionAssembly As String = ""
        Dim NewToolName As String = ""
        Dim ProductKey As String = ""
        Dim SubScriptionKey As String = ""
        ' Stays True unless access rights are zero or the plugin is disabled; the value is stored
        ' with the function either way.
        Dim MenuPermitted As Boolean = True
        Dim Size As RibbonToolSize = RibbonToolSize.Default
        Dim ImageName As String = ""
        Dim ItemAssembly As String = ""

        ' Nested element children are decoded as their own definitions before this node's
        ' attributes are handled, so their tools are added ahead of this item's button.
        For Each node As XmlNode In xml.ChildNodes
            If node.NodeType = XmlNodeType.Element Then
                DecodeTab(tblUserGroupList, node)
            End If
        Next

        Try

            ' Attribute names are matched case-insensitively, and the allow, products and
            ' subscriptions values are lowercased. The separator flag must be spelt "seperator" in
            ' the XML to be recognised. For size, any value other than "large" gives Normal, while
            ' a missing size attribute leaves Default.
            For Each attribute In xml.Attributes
                Select Case attribute.Name.ToLower

                    Case "name"
                        FunctionName = attribute.Value

                    Case "key"
                        FunctionAssembly = attribute.Value


                    Case "allow"
                        Category = LCase(attribute.Value)

                    Case "seperator"
                        If LCase(attribute.Value) = "yes" Then
                            IsFirstInGroup = True
                        Else
                            IsFirstInGroup = False
                        End If

                    Case "size"
                        If LCase(attribute.Value) = "large" Then
                            Size = RibbonToolSize.Large
                        Else
                            Size = RibbonToolSize.Normal
                        End If

                    Case "products"
                        ProductKey = LCase(attribute.Value)

                    Case "subscriptions"
                        SubScriptionKey = LCase(attribute.Value)

                    Case "icon"
                        ImageName = attribute.Value

                    Case "itemassembly"
                        ItemAssembly = attribute.Value
                End Select

            Next


            ' Without an icon attribute the key doubles as the image name. For example, key
            ' "Invoices" looks up resources "Invoices16" and "Invoices32".
            If ImageName = "" Then
                ImageName = FunctionAssembly
            End If

            ' An item that fails the product or subscription check is skipped entirely: no button
            ' is made and nothing is added to LoadedFunctionList.
            If CoreFunctions.IncludeItemWithThisProduct(ProductKey) Then
                If IncludeItemWithThisSubscription(SubScriptionKey) Then

                    ' The caption shown on the button comes from the plugin definition for the
                    ' name attribute, not from the raw attribute text.
                    FunctionName = CoreV4.Common.PluginDefinition.FunctionName(FunctionName)

                    Dim AccessRights As Integer
                    ' Rights are worked out per function key against the user's group list; a
                    ' result of zero hides the button.
                    Using CurUser = New User(ConnectionKey)
                        AccessRights = CurUser.AccessRights(FunctionAssembly, tblUserGroupList)
                    End Using

                    If AccessRights <> 0 AndAlso CoreV4.Common.PluginDefinition.IsEnabled(FunctionAssembly) Then
                        NewToolName = FunctionAssembly

                        Try


                            Dim nTool As Infragistics.Win.UltraWinToolbars.ButtonTool
                            Dim apSmall As Infragistics.Win.Appearance
                            Dim apLarge As Infragistics.Win.Appearance

                            ' Tools are keyed by function key in the manager's shared collection,
                            ' so a function placed in several groups shares one tool. Caption and
                            ' images are set only when the tool is first created.
                            If MenuDockingManager.Tools.Exists(NewToolName) Then
                                nTool = MenuDockingManager.Tools(NewToolName)
                            Else
                                nTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(NewToolName)
                                nTool.SharedProps.Caption = FunctionName

                                apSmall = New Infragistics.Win.Appearance
                                apLarge = New Infragistics.Win.Appearance

                                apSmall.Image = My.Resources.ResourceManager.GetObject(ImageName & "16")
                                apLarge.Image = My.Resources.ResourceManager.GetObject(ImageName & "32")


                                nTool.SharedProps.AppearancesLarge.Appearance = apLarge
                                nTool.SharedProps.AppearancesSmall.Appearance = apSmall

                                MenuDockingManager.Tools.Add(nTool)
                            End If


                            ' ParentTool is late bound and must expose a Tools collection. Size
                            ' and separator are instance properties, so they are set per placement
                            ' after the tool is added to this parent.
                            ParentTool.Tools.AddRange(New ToolBase() {nTool})

                            ParentTool.Tools(NewToolName).InstanceProps.PreferredSizeOnRibbon = Size
                            ParentTool.Tools(NewToolName).InstanceProps.isFirstInGroup = IsFirstInGroup

                        Catch ex As Exception
                            ' A failure here only reports the item. The function is still recorded
                            ' below with MenuPermitted True.
                            CoreFunctions.ShowErrorMessage("Failed to load menu item " & FunctionName & " - " & ex.Message, "Load menu Item")
                        End Try

                        MenuPermitted = True
                    Else
                        MenuPermitted = False
                    End If
                    ' Every item that passes the product and subscription checks is recorded,
                    ' whether shown or denied, with Category in upper case. Later code such as the
                    ' text-message handler reads entries by key.
                    LoadedFunctionList.Add(FunctionAssembly, New FunctionInfo(FunctionName, AccessRights, Category.ToUpper, ImageName, FunctionInfo.FunctionTypes.Tool, MenuPermitted, False))
                End If
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Console")
        End Try

    End Sub

    ''' <summary>
    ''' Handles one menu key. FunctionData carries extra data for keys that need it, such as a
    ''' dtoCurrentUserInfo for CurrentUser.
    ''' </summary>
    Private Sub RequestFunction(ByVal ToolMenuFunctionKey As String, ByVal FunctionData As Object)
        'This routine processes the clicks on the Utilities Sub Menu

        If CheckForLoginOK() = False Then
            ' A failed login check closes the console with ForceClose set before Close, and no
            ' function runs.
            ForceClose = True
            Me.Close()
            Exit Sub
        End If

        ' The activity timestamp is refreshed on every request that passes the login check.
        LastActivityDateStamp = Now
        TortenixDashboardWelcome.PauseAdvert()

        'Always check for database that up to date for all user functions.
        'This saves having to check in every user plugin
        Using CurDatabaseVersion = New DatabaseUpdate(ConnectionKey)
            Dim ErrorNo As Integer = 0
            Dim WarningCount As Integer = 0
            Dim WarningNo As Integer = 0
            Dim DatabaseVersion As dtoDatabaseVersion = New dtoDatabaseVersion
            ' The version check runs before every request, so a mismatch stops any function
            ' opening. The error and warning values and DatabaseVersion are passed to
            ' frmWrongVersion, and the console closes.
            If CurDatabaseVersion.ValidateApplicationVersion(ErrorNo, WarningNo, WarningCount, DatabaseVersion) = False Then
                Dim curForm = New frmWrongVersion
                curForm.Display(ErrorNo, WarningNo, WarningCount, DatabaseVersion)
                Me.Close()
                Exit Sub
            End If
        End Using

        ' Keys handled by the standard menu return True and stop here, so only the remaining keys
        ' are logged and dispatched below.
        If RibbonExtender.ProcessStandardmenu(ToolMenuFunctionKey) = False Then


            Tortenix.CoreV4.CoreFunctions.LogFunction(ToolMenuFunctionKey)

            'Select the proper system function depending on which menu item has been selected
            Select Case ToolMenuFunctionKey

                ' Starts an executable found in the calling assembly's folder. The customer
                ' details are passed as comma-separated name=value arguments.
                Case "V5Manager"
                    Dim execAssembly As Reflection.Assembly = Nothing
                    Dim DataConsoleStartInfo As ProcessStartInfo
                    execAssembly = Reflection.Assembly.GetCallingAssembly

                    DataConsoleStartInfo = New ProcessStartInfo()
                    DataConsoleStartInfo.FileName = IO.Path.GetDirectoryName(execAssembly.Location) & "\Tortenix.V4ToV5Update.exe"
                    DataConsoleStartInfo.Arguments = "CustomerID=" & Common.CurrentCustomer.CustomerNo & ",Password=" & Common.CurrentCustomer.ConnectionPassword
                    DataConsoleStartInfo.WindowStyle = ProcessWindowStyle.Normal
                    Process.Start(DataConsoleStartInfo)

                Case "Configuration"
                    Dim CurForm = New frmConfiguration

                    CurForm.ShowDialog()

                Case "SQLInterface"
                    Dim CurForm = New frmSql
                    CurForm.Show()

                Case "Analysis"
                    Dim CurForm = New Insight.frmAnalysis
                    CurForm.Display()

                Case "ManageDatabase"
                    Dim CurForm = New frmDatabaseMaintenance
                    CurForm.ShowDialog()

                Case "ChangeDatabase"
                    ' Any running background update is cancelled, and the first master tab is
                    ' selected, before the connection is switched.
                    If bwUpdate.IsBusy = True Then
                        bwUpdate.CancelAsync()
                    End If

                    tcMaster.Tabs(0).Selected = True

                    ChangeDatabase(curConnection)

                Case "ShowDiagnostics"
                    ' Toggles diagnostics. Turning it on creates a total-processor-time counter
                    ' and shows a waiting message in panel 5, while turning it off disposes the
                    ' counter and clears the panel. The elapsed-seconds count restarts either way.
                    If ShowDiagnostics = True Then
                        cpuCounter.Dispose()
                        StatusBar.Panels(5).Text = ""
                    Else
                        cpuCounter = New System.Diagnostics.PerformanceCounter()

                        cpuCounter.CategoryName = "Processor"
                        cpuCounter.CounterName = "% Processor Time"
                        cpuCounter.InstanceName = "_Total"

                        StatusBar.Panels(5).Text = "Waiting for Diagnostics"


                    End If
                    ShowDiagnostics = Not ShowDiagnostics
                    BackgroundElapseSeconds = 0

                Case "AuditLog"
                    Dim CurForm As New frmAuditLog
                    CurForm.Display()

                Case "SMSManagement"

                    Dim CurForm As frmSMSManagement

                    ' A customer number of zero marks an unregistered connection, which blocks SMS
                    ' management and sending.
                    If curConnection.TortenixCustomerNo = 0 Then
                        ShowMessage("Only registered users with a valid product license can Manage Text Messaging", "Manage SMS")

                    Else
                        CurForm = New frmSMSManagement
                        CurForm.Display()
                    End If

                Case "PhoneCall"
                    Dim curform As frmCall

                    ' A call needs both the IP phone server and the number; if either is empty,
                    ' only a prompt is shown.
                    If curConnectionSettings.IPPhoneServer = "" Or curConnectionSettings.IPPhoneNo = "" Then
                        ShowMessage("Please set up your IPPhone Connection Details before making a Call", "Phone Call")
                    Else
                        curform = New frmCall
                        curform.CallUnknownContact()
                    End If

                Case "SendTextMessage"
                    Dim Permitted As Boolean
                    Dim CurForm As frmSendSMS

                    If curConnection.TortenixCustomerNo = 0 Then
                        ShowMessage("Only registered users with a valid product license can Send Text Messages", "Send SMS")

                    Else

                        ' This lookup relies on SMSManagement having been recorded while the
                        ' ribbon was loaded.
                        Permitted = LoadedFunctionList.Item("SMSManagement").Enabled
                        CurForm = New frmSendSMS
                        CurForm.Display(Permitted, "", "", "", Nothing, Guid.Empty)
                    End If

                Case "SendEmail"

                    Dim curForm As New frmEmail

                    curForm.Display("", CurrenttblUser.UserID, Guid.Empty, Nothing, "", "")

                Case "ContactActivity"
                    Dim CurForm = New frmContactActivityManager
                    CurForm.Display()

                Case "TipOfTheDay"
                    Dim CurForm = New frmTipOfTheDay
                    CurForm.ShowDialog()


                Case "EnableBatchLiveAccess"
                    Dim xcurform = New frmEnableBatchLiveAccess
                    xcurform.Show()

                Case "DocumentDefinitionsManager"
                    Dim CurForm = New frmDocumentDefinitionsManager
                    CurForm.Display()

                Case "StartupHelp"
                    Dim CurForm As frmStartupHelp
                    CurForm = New frmStartupHelp

                    CurForm.ShowDialog()

                Case "Preferences"
                    Dim curTheme = CurrenttblUser.Theme

                    Dim CurForm = New frmPreferences

                    CurForm.ShowDialog()

                Case "SupportTickets"

                    TortenixUpdateInstance.DisplaySupportTickets()

                Case "CurrentUser"
                    Dim CurUserInfo As dtoCurrentUserInfo

                    ' CType throws if FunctionData is not a dtoCurrentUserInfo, and this branch
                    ' has no handler around it.
                    CurUserInfo = CType(FunctionData, dtoCurrentUserInfo)

                    Dim CurForm As New frmEmail
                    CurForm.Display(CurUserInfo.UserEmailAddress, CurrenttblUser.UserID, Guid.Empty, Nothing, "", "")

                Case "AboutTortenix"
                    Dim CurForm = New frmAbout

                    CurForm.ShowDialog()
                    CurForm.Dispose()


                Case "SortOrder"

                    ' Every row object in dgList must implement ISortableLookup, or the cast
                    ' fails. After the dialog closes, RefreshSort re-applies the Position sort
                    ' that ReadGroupings set up.
                    Using CurForm = New frmRecordCardSortOrder
                        Dim DatasourceList As New BindingList(Of ISortableLookup)

                        For Each SortItem In dgList.DataSource
                            DatasourceList.Add(CType(SortItem, ISortableLookup))

                        Next

                        CurForm.Display(m_FunctionKey, DatasourceList)
                        CurForm.ShowDialog()
                        dgList.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)

                    End Using

                ' Any other key is treated as a plugin function. SaveGroupings must run first,
                ' while CurMenuFunctionKey still names the outgoing list, so its layout is stored
                ' under the right key.
                Case Else


                    SaveGroupings()

                    Try
                        'Returns a valid DashboardSearch, if this function has fixed predefined search criteria - otherwise returns Nothing


                        Dim Search = Tortenix.CoreV4.Common.PluginDefinition.DashboardSearchInfo(ToolMenuFunctionKey, MenuDockingManager, dgList)

                        ' With no predefined search, the lines are fetched straight into dgList.
                        ' The data source is cleared first so the grid is not left showing the
                        ' previous function's rows.
                        If Search Is Nothing Then
                            'Hide the FullFilterControl
                            pnlConsoleSearch.Visible = False

                            dgList.DataSource = Nothing
                            If Tortenix.CoreV4.Common.PluginDefinition.GetLines(ToolMenuFunctionKey, dgList, cboRecordList, MenuDockingManager, Nothing) Then
                                SearchInfo = Nothing

                                'Get the Lines before setting the display so that display finds the correct default size
                                Tortenix.CoreV4.Common.PluginDefinition.DisplayLines(ToolMenuFunctionKey, CurMenuSubFunctionKey, dgList)
                                CurMenuFunctionKey = ToolMenuFunctionKey
                                ReadGroupings(CurMenuFunctionKey)
                            Else
                                ' When GetLines returns False, the plugin shows its forms instead,
                                ' and CurMenuFunctionKey and the grid settings stay as they were.
                                Tortenix.CoreV4.Common.PluginDefinition.DisplayForms(ToolMenuFunctionKey, "", Guid.Empty, Nothing, Nothing)
                            End If
                        Else

                            ' With a predefined search, the grid is left to the search panel, and
                            ' its settings are still restored for the new key.
                            SearchInfo = Search
                            CurMenuFunctionKey = ToolMenuFunctionKey
                            ReadGroupings(CurMenuFunctionKey)
                            pnlConsoleSearch.Visible = True
                            DisplaySearchArea()
                        End If

                    Catch ex As Exception
                        ShowErrorMessage("error - " & ex.Message, "ERROR")
                    End Try
            End Select


        End If
    End Sub

    ''' <summary>
    ''' Stores the grid state for CurMenuFunctionKey, and does nothing while no list has yet been
    ''' selected.
    ''' </summary>
    Private Sub SaveGroupings()
        'Store what the display state once the user has selected the next menu item
        Dim sortstring As String
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        If CurMenuFunctionKey <> "" Then
            ' In group-by view, the sorted column keys are joined with commas. For example,
            ' sorting by Name then Town stores "Name,Town", replacing any earlier entry.
            If dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy Then
                sortstring = ""
                For Each col In dgList.DisplayLayout.Bands(0).SortedColumns
                    If sortstring <> "" Then
                        sortstring = sortstring & ","
                    End If

                    sortstring = sortstring & col.Key
                Next

                If DisplaySettings.List.ContainsKey(CurMenuFunctionKey) Then
                    DisplaySettings.List(CurMenuFunctionKey) = New DisplaySetting(dgList.DisplayLayout.ViewStyleBand, sortstring)
                Else
                    DisplaySettings.List.Add(CurMenuFunctionKey, New DisplaySetting(dgList.DisplayLayout.ViewStyleBand, sortstring))
                End If
            Else
                ' In other views only the style is updated, so an existing entry keeps its last
                ' saved sort string. A new entry starts with an empty one.
                If DisplaySettings.List.ContainsKey(CurMenuFunctionKey) Then
                    DisplaySettings.List(CurMenuFunctionKey).DisplayStyle = dgList.DisplayLayout.ViewStyleBand
                Else
                    DisplaySettings.List.Add(CurMenuFunctionKey, New DisplaySetting(dgList.DisplayLayout.ViewStyleBand, ""))
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets CurMenuFunctionKey itself, restores the group-by layout or a plain vertical view with
    ''' no sorting, and brings the item list and the Records ribbon tab forward.
    ''' </summary>
    Private Sub ReadGroupings(ByVal MenuFunctionKey As String)
        CurMenuFunctionKey = MenuFunctionKey

        If DisplaySettings.List.ContainsKey(CurMenuFunctionKey) AndAlso DisplaySettings.List(CurMenuFunctionKey).DisplayStyle = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy Then
            DefineOutLookDisplay()
        Else
            dgList.DisplayLayout.Bands(0).SortedColumns.Clear()
            dgList.DisplayLayout.ViewStyleBand = ViewStyleBand.Vertical

        End If

        tcDisplay.SelectedTab = tcDisplay.Tabs("ItemList")
        MenuDockingManager.Ribbon.Tabs("Records").Visible = True
        MenuDockingManager.Ribbon.SelectedTab = MenuDockingManager.Ribbon.Tabs("Records")

        Dim ItemsSortable As Boolean = False

        ' Only the first row's object is checked. If it implements ISortableLookup, the whole list
        ' is treated as sortable, and an empty grid never is.
        If dgList.Rows.Count > 0 Then
            If Not dgList.Rows(0).ListObject Is Nothing Then

                Dim tt As List(Of Type) = dgList.Rows(0).ListObject.GetType.GetInterfaces.ToList

                If tt.Contains(GetType(ISortableLookup)) Then
                    ItemsSortable = True
                End If

            End If
        End If

        ' Sortable lists show the SortOrder tool and sort ascending on Position; the second
        ' argument False means not descending. This replaces any restored sort columns.
        If ItemsSortable = True Then
            MenuDockingManager.Tools("SortOrder").SharedProps.Visible = True
            dgList.DisplayLayout.Bands(0).SortedColumns.Clear()
            dgList.DisplayLayout.Bands(0).SortedColumns.Add("Position", False)

        Else
            MenuDockingManager.Tools("SortOrder").SharedProps.Visible = False
        End If

    End Sub



End Class
