' Runs the console's search area, grid grouping, form and process launching, and a background loop
' of timed checks. Choosing a search column sets SearchInfo.CurrentSearchColumn,
' DisplaySearchInput picks the input mode, and SearchDisplay asks PluginDefinition.GetLines and
' DisplayLines to fill dgList. bwUpdate_DoWork counts minutes on a worker thread and sends
' NotifyData through ReportProgress, which bwUpdate_ProgressChanged routes to balloons, the users
' panel or the status bar. LastActivityDateStamp, BackgroundProcess and SearchInfo are shared by
' these paths. SuspendFormLayout must come before bulk layout changes and ResumeFormLayout after
' them.
Imports System.Reflection
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Tortenix.CoreV4.DashboardSearch
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject

Partial Friend Class frmConsole
    Inherits Tortenix.CoreV4.frmBase


#Region " Declarations "

#End Region

#Region " Menu functionality "

    ''' <summary>
    ''' Rebuilds grouping of band 0 from the saved GroupInfo for the current menu function, a
    ''' comma-separated list of column keys. When there is no saved entry or GroupInfo is blank, the
    ''' grouping is cleared.
    ''' </summary>
    Private Sub DefineOutLookDisplay()
        dgList.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy

        If DisplaySettings.List.ContainsKey(CurMenuFunctionKey) Then
            If DisplaySettings.List(CurMenuFunctionKey).GroupInfo.Trim = "" Then
                dgList.DisplayLayout.Bands(0).SortedColumns.Clear()
            Else
                ' Only the text before the first space of each entry is used as the key. For
                ' example, "Customer,Status desc" groups by Customer and then Status. Any text
                ' after the space is ignored.
                Dim GroupArray() As String = DisplaySettings.List(CurMenuFunctionKey).GroupInfo.Split(New Char() {","c})

                Dim i As Integer
                For i = 0 To GroupArray.Length - 1
                    Dim ColumnKey As String
                    Dim WhiteSpace As Integer = InStr(1, GroupArray(i), " ", CompareMethod.Binary)
                    If Not WhiteSpace = 0 Then
                        ColumnKey = Mid(GroupArray(i), 1, WhiteSpace - 1).Trim
                    Else
                        ColumnKey = GroupArray(i).Trim
                    End If

                    ' The arguments False and True add the column ascending and as a group-by
                    ' column. The column is added to any columns already sorted, and an unknown
                    ' key fails on the Columns lookup.
                    dgList.DisplayLayout.Bands(0).SortedColumns.Add(dgList.DisplayLayout.Bands(0).Columns(ColumnKey), False, True)
                Next
            End If

            ' Expands every group row, including nested groups, so grouped records stay visible.
            dgList.Rows.ExpandAll(True)
        Else
            dgList.DisplayLayout.Bands(0).SortedColumns.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Opens the plugin form for ReqFunctionKey after two gates. A failed login check closes the
    ''' console, and a database version mismatch shows frmWrongVersion and closes it.
    ''' </summary>
    Private Sub DisplayForm(ReqFunctionKey As String, ID As Guid, dspType As formDisplayType)

        If Not CheckForLoginOK() Then
            ForceClose = True
            Me.Close()
            Exit Sub
        End If

        ' Opening a form counts as user activity, which shortens the ticket check interval in
        ' bwUpdate_DoWork.
        LastActivityDateStamp = Now

        TortenixDashboardWelcome.PauseAdvert()

        Using db As New DatabaseUpdate(Common.ConnectionKey)
            Dim migrateMajorVersion As Integer = 0
            Dim migrateMinorVersion1 As Integer = 0
            Dim migrateMinorVersion2 As Integer = 0
            Dim dbVersion As New dtoDatabaseVersion
            ' The three version numbers and dbVersion go into the check starting at zero and are
            ' then passed unchanged to frmWrongVersion.
            If Not db.ValidateApplicationVersion(migrateMajorVersion, migrateMinorVersion1, migrateMinorVersion2, dbVersion) Then
                Dim frmMigrate As New frmWrongVersion
                frmMigrate.Display(migrateMajorVersion, migrateMinorVersion1, migrateMinorVersion2, dbVersion)
                Me.Close()
                Exit Sub
            End If
        End Using

        Try
            ' The current grid data source goes to the plugin along with the key, ID and display
            ' type. Any exception from the plugin is shown as a message and the console stays
            ' open.
            CoreV4.Common.PluginDefinition.DisplayForms(ReqFunctionKey, "", ID, dspType, dgList.DataSource)
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Form not implemented yet or unexpected error " & ex.Message, "Display Form")
        End Try


    End Sub

    ''' <summary>
    ''' The link's Tag holds the function key, and it is read late bound. Display functions open
    ''' with an empty ID in Support mode, Process functions go to RequestFunction, and other
    ''' function types do nothing.
    ''' </summary>
    Private Sub CommonTask_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Select Case LoadedFunctionList(sender.tag).FunctionType
            Case FunctionInfo.FunctionTypes.Display
                DisplayForm(sender.tag, System.Guid.Empty, formDisplayType.Support)

            Case FunctionInfo.FunctionTypes.Process
                RequestFunction(sender.tag, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Resets the search area for a new search. The grid is emptied, the record list becomes a
    ''' disabled prompt, and LookupItem stays hidden until SearchDisplay loads lines.
    ''' </summary>
    Private Sub DisplaySearchArea()

        dgList.DataSource = Nothing

        cboRecordList.LimitToList = False
        cboRecordList.Text = "Select Search Criteria"
        cboRecordList.Enabled = False

        MenuDockingManager.Tools("LookupItem").SharedProps.Visible = False

        lblSearchDesc.Text = SearchInfo.SearchName

        cboSearchColumn.DataSource = SearchInfo.SearchColumns
        ' Display and value are both ColumnText, so cboSearchColumn.Value is the column's text.
        ' cboSearchColumn_ValueChanged matches on that text.
        cboSearchColumn.DisplayMember = "ColumnText"
        cboSearchColumn.ValueMember = "ColumnText"

        cboSearchColumn.Value = SearchInfo.CurrentSearchColumn
        cboSearchColumn.Text = SearchInfo.CurrentSearchColumn.ColumnText

        cboSearchColumn.LimitToList = True
        ' Only the middle column of the drop-down stays visible, without headers.
        cboSearchColumn.DisplayLayout.Bands(0).Columns(0).Hidden = True
        cboSearchColumn.DisplayLayout.Bands(0).Columns(2).Hidden = True
        cboSearchColumn.DisplayLayout.Bands(0).ColHeadersVisible = False

        ' With a single search column there is nothing to choose, so the selector is disabled.
        If SearchInfo.SearchColumns.Count = 1 Then
            cboSearchColumn.Enabled = False
        Else
            cboSearchColumn.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Sets up one of three input modes for the current search column. DropDown picks a value from
    ''' cboSearch, Filter filters rows already in the grid as the user types, and any other type
    ''' searches the text on Return, Tab or the Go button.
    ''' </summary>
    Private Sub DisplaySearchInput()
        If SearchInfo.CurrentSearchColumn.SearchType = SearchType.DropDown Then

            cboSearch.Visible = True
            txtSearch.Visible = False
            cmdGoSearch.Visible = True
            cmdGoSearch.Height = cboSearch.Height

            ' The handler is detached while the plugin fills cboSearch, so filling it does not
            ' start a search. SearchDisplay then runs once, after the handler is attached again.
            RemoveHandler cboSearch.ValueChanged, AddressOf cboSearch_ValueChanged
            CoreV4.Common.PluginDefinition.SearchLookup(CurMenuFunctionKey, cboSearch)
            AddHandler cboSearch.ValueChanged, AddressOf cboSearch_ValueChanged

            SearchDisplay()

            cboSearch.Focus()

        ElseIf SearchInfo.CurrentSearchColumn.SearchType = SearchType.Filter Then
            txtSearch.Text = ""
            cboSearch.Visible = False
            txtSearch.Visible = True
            ' Filter mode has no Go button because TxtSearch_ValueChanged applies the filter on
            ' every change.
            cmdGoSearch.Visible = False

            txtSearch.Focus()

        Else
            txtSearch.Text = ""
            cboSearch.Visible = False
            txtSearch.Visible = True
            cmdGoSearch.Visible = True
            cmdGoSearch.Height = txtSearch.Height
            ' In text mode, the rows from the previous search are cleared until a new search runs.
            ' The clear call is late bound on the data source.
            If Not dgList.DataSource Is Nothing Then dgList.DataSource.clear()

            txtSearch.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Switches the active search column by matching the selected text against ColumnText, and the
    ''' first match wins. The text criterion is reset and the drop-down value is taken from
    ''' cboSearch before the new input mode is shown.
    ''' </summary>
    Private Sub cboSearchColumn_ValueChanged(sender As Object, e As EventArgs) Handles cboSearchColumn.ValueChanged
        SearchInfo.TextValue = ""
        SearchInfo.DropDownValue = CType(cboSearch.Value, System.Guid)

        ' get item fromlist
        If Not cboSearchColumn.Value Is Nothing Then
            For Each column As DashboardSearch.DashboardSearchColumn In SearchInfo.SearchColumns
                If column.ColumnText = cboSearchColumn.Value Then
                    SearchInfo.CurrentSearchColumn = column

                    ' Filter columns load their lines here because filtering only acts on rows
                    ' already in the grid.
                    If SearchInfo.CurrentSearchColumn.SearchType = SearchType.Filter Then
                        If Tortenix.CoreV4.Common.PluginDefinition.GetLines(CurMenuFunctionKey, dgList, cboRecordList, MenuDockingManager, SearchInfo) Then
                            Tortenix.CoreV4.Common.PluginDefinition.DisplayLines(CurMenuFunctionKey, CurMenuSubFunctionKey, dgList)
                        End If
                    End If
                    DisplaySearchInput()
                    Exit For
                End If
            Next
        End If

        LastActivityDateStamp = Now
    End Sub

    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown
        LastActivityDateStamp = Now
        ' Filter columns are skipped because they filter live as the user types.
        If Not SearchInfo.CurrentSearchColumn.SearchType = SearchType.Filter Then
            If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Return Then
                e.Handled = True
                SearchDisplay()
            End If
        End If
    End Sub

    Private Sub TxtSearch_ValueChanged(sender As Object, e As EventArgs) Handles TxtSearch.ValueChanged
        Try
            If SearchInfo.CurrentSearchColumn.SearchType = SearchType.Filter Then
                ' Replaces any earlier condition with one StartsWith condition on the column named
                ' by ColumnText. For example, typing "Sm" keeps rows whose value begins with "Sm".
                ' A missing column raises the error shown in the Catch.
                dgList.DisplayLayout.Bands(0).ColumnFilters(SearchInfo.CurrentSearchColumn.ColumnText).FilterConditions.Clear()
                Dim fc As FilterCondition = New FilterCondition(dgList.DisplayLayout.Bands(0).Columns(SearchInfo.CurrentSearchColumn.ColumnText), FilterComparisionOperator.StartsWith, TxtSearch.Text)
                dgList.DisplayLayout.Bands(0).ColumnFilters(SearchInfo.CurrentSearchColumn.ColumnText).FilterConditions.Add(fc)
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Dashboard Search Info does not contain a valid Column", "Search Info")

        End Try

    End Sub

    ''' <summary>
    ''' Runs a search with the current criteria. TextValue is copied into SearchInfo first so that
    ''' GetLines sees it.
    ''' </summary>
    Private Sub SearchDisplay()
        SearchInfo.TextValue = TxtSearch.Text

        dgList.DataSource = Nothing

        ' If GetLines returns False, the grid stays empty and the tool visibility is left
        ' unchanged. On success, lines are displayed, saved groupings are read, and the lookup and
        ' display tools are shown.
        If Tortenix.CoreV4.Common.PluginDefinition.GetLines(CurMenuFunctionKey, dgList, cboRecordList, MenuDockingManager, SearchInfo) Then
            Tortenix.CoreV4.Common.PluginDefinition.DisplayLines(CurMenuFunctionKey, CurMenuSubFunctionKey, dgList)
            ReadGroupings(CurMenuFunctionKey)
            cboRecordList.LimitToList = True
            MenuDockingManager.Tools("LookupItem").SharedProps.Visible = True
            MenuDockingManager.Tools("Display").SharedProps.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Attached with AddHandler in DisplaySearchInput rather than Handles. Any exception from the
    ''' Guid conversion or from the search is dropped without a message.
    ''' </summary>
    Private Sub cboSearch_ValueChanged(sender As Object, e As EventArgs)
        LastActivityDateStamp = Now
        Try
            SearchInfo.DropDownValue = CType(cboSearch.Value, System.Guid)
            SearchDisplay()
        Catch
        End Try

    End Sub

    Private Sub btnSearchGo_Click(sender As Object, e As EventArgs) Handles cmdGoSearch.Click
        LastActivityDateStamp = Now
        SearchDisplay()
    End Sub

    ''' <summary>
    ''' Runs until BackgroundProcess becomes StopRequested. It checks that flag between steps and
    ''' after each 4-second sleep, so a stop takes effect within about four seconds. UI updates go
    ''' out through ReportProgress.
    ''' </summary>
    Private Sub bwUpdate_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwUpdate.DoWork
        Do
            If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub

            ' The minute counter only advances on passes where BackgroundElapseSeconds is zero.
            If BackgroundElapseSeconds = 0 Then
                BackgroundElapseMinutes += 1


                ' Check for new software every 120 minutes
                If BackgroundElapseMinutes Mod 120 = 0 Then
                    ' The counter is reset to zero below once it reaches CheckForUpdateAfter. So a
                    ' multiple of 120 is only reached when that limit is at least 120.
                    TortenixUpdateInstance.CheckForNewSoftware()
                End If

                Dim MinutesSinceActivity As Integer = CInt(DateDiff(DateInterval.Minute, LastActivityDateStamp, Now))
                Dim TicketCheckFrequence As Integer = 0
                ' Recent activity means more frequent ticket checks. For example, 10 minutes since
                ' activity gives a frequency of 15, so checks run when the counter is 15, 30, 45
                ' and so on.
                Select Case MinutesSinceActivity
                    Case <= 2   ' Two minutes
                        TicketCheckFrequence = 2
                    Case <= 6   ' Six minutes
                        TicketCheckFrequence = 6
                    Case <= 15  ' 15 minutes
                        TicketCheckFrequence = 15
                    Case Else
                        TicketCheckFrequence = 30
                End Select
                If BackgroundElapseMinutes Mod TicketCheckFrequence = 0 Then
                    If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub
                    TortenixUpdateInstance.CheckSupportTickets(True)
                End If

                If BackgroundElapseMinutes >= CheckForUpdateAfter Then
                    If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub
                    ' An UpdateType of "N" skips the update. The counter is reset either way, so
                    ' in that pass the later Mod 10 checks see zero and run as well.
                    If Common.CurrentCustomer.UpdateType <> "N" Then
                        TortenixUpdateInstance.StartUpdate(True)
                    End If
                    BackgroundElapseMinutes = 0
                End If


                ' Do this once every minute ...
                If Not CurrenttblUser Is Nothing Then
                    If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub
                    TortenixUpdateInstance.PluginProcesStart(BackgroundElapseMinutes)
                    Try
                        ' Every 10 minutes with a validated licence, the current user is recorded
                        ' and the list of current users is sent to the UI through ReportProgress.
                        If LicenceValidated Then
                            If BackgroundElapseMinutes Mod 10 = 0 Then
                                Dim UserName As String
                                ' DebugUserName only decides whether the user is recorded. The
                                ' "TortenixSupport" name is not recorded, and ActualLoginID is
                                ' always the ID that is stored.
                                If DebugUserName = "" Then
                                    UserName = CurrenttblUser.ActualLoginID
                                Else
                                    UserName = DebugUserName
                                End If


                                Dim CurrentUserList As List(Of dtoCurrentUserInfo)
                                Using Licensing As New License(Common.ConnectionKey)
                                    If UserName <> "TortenixSupport" Then
                                        Licensing.UpdateCurrentUser(ComputerName, CurrenttblUser.ActualLoginID)
                                    End If
                                    CurrentUserList = Licensing.GetCurrentUsers
                                End Using
                                ' Any exception in the licence block is dropped, so the loop
                                ' carries on.
                                Dim params As New NotifyData(CurrentUserList)
                                bwUpdate.ReportProgress(0, params)

                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    ' Trigger refresh of widgets every ten minutes
                    If BackgroundElapseMinutes Mod 10 = 0 Then
                        For Each widg As Widget In LoadedWidgets.Values
                            If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub
                            ' Widgets without an Instance are skipped, and each remaining one is
                            ' refreshed through IWidget.
                            If Not widg.Instance Is Nothing Then
                                CType(widg.Instance, IWidget).Refresh()
                            End If
                        Next
                    End If
                End If
            End If
            If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub

            ' Diagnostics mode waits one second per pass. Otherwise 15 sleeps of 4000 ms give 60
            ' seconds per pass.
            If ShowDiagnostics Then
                System.Threading.Thread.Sleep(1000)
            Else
                Dim i As Integer
                For i = 1 To 15
                    System.Threading.Thread.Sleep(4000)
                    If BackgroundProcess = enumBackgroundProcess.StopRequested Then Exit Sub
                Next
            End If

        Loop While 1 = 1

    End Sub

    ''' <summary>
    ''' Shows the background worker's diagnostics in the status bar's diagnostics panel.
    ''' </summary>
    Private Sub DisplayDiagnostics(ByVal body As String)
        StatusBar.Panels(5).Text = body
    End Sub

    ''' <summary>
    ''' Receives every NotifyData sent with ReportProgress and acts on it according to
    ''' NotifyDataType. Types not listed are ignored.
    ''' </summary>
    Private Sub bwUpdate_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwUpdate.ProgressChanged
        Dim tgd As NotifyData = CType(e.UserState, NotifyData)
        Select Case tgd.NotifyDataType
            Case NotifyData.NotifyDataTypeEnum.TortenixUpdateNotification
                If InvokeRequired Then
                    Invoke(Sub() TortenixUpdateInstance.NotifyBalloon(tgd))
                Else
                    TortenixUpdateInstance.NotifyBalloon(tgd)
                End If

            Case NotifyData.NotifyDataTypeEnum.UserList
                ListCurrentUsers(tgd.UserList)

            Case NotifyData.NotifyDataTypeEnum.NotifyDiagnostics
                ' Working sets are divided by 1024 to show kilobytes. For example, 52428800 bytes
                ' shows as 51200K.
                Dim body As String = "cpu=" & cpuCounter.NextValue & "%  - WorkingSet64 = " & System.Diagnostics.Process.GetCurrentProcess.WorkingSet64 / 1024 & "K - PeekWorkingSet64 = " & System.Diagnostics.Process.GetCurrentProcess.PeakWorkingSet64 / 1024 & "K"
                Invoke(Sub() DisplayDiagnostics(body))

            Case NotifyData.NotifyDataTypeEnum.IPPhoneManagerError
                TortenixUpdateInstance.NotifyBalloon(tgd)

            Case NotifyData.NotifyDataTypeEnum.IPPhoneManagerReceiving
                TortenixUpdateInstance.NotifyBalloon(tgd)

            Case NotifyData.NotifyDataTypeEnum.SMSReplyNotification
                TortenixUpdateInstance.NotifyBalloon(tgd)


        End Select
    End Sub

    Private Sub bwUpdate_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwUpdate.RunWorkerCompleted
        ' Marks the loop as ended once DoWork exits after a stop request.
        BackgroundProcess = enumBackgroundProcess.NotRunning

    End Sub

    ''' <summary>
    ''' Sends an update notification through ReportProgress, so NotifyBalloon is reached by way of
    ''' bwUpdate_ProgressChanged.
    ''' </summary>
    Private Sub TortenixUpdate_NotifyRequest(Title As String, Info As String, Type As TortenixUpdate.BalloonMessageType)
        Dim TempNotifyData As New NotifyData(Title, Info, Type)

        bwUpdate.ReportProgress(0, TempNotifyData)


    End Sub

    ''' <summary>
    ''' Syncs the Users group with CurrentUserList. When called off the UI thread, it re-invokes
    ''' itself on that thread first. Items are matched on MachineID followed by UserLogonID; for
    ''' example, "PC01" and "user1" give "PC01user1".
    ''' </summary>
    Private Sub ListCurrentUsers(CurrentUserList As List(Of dtoCurrentUserInfo))
        If TortenixTaskPanel.InvokeRequired Then
            Invoke(New dListCurrentUsers(AddressOf ListCurrentUsers), CurrentUserList)
        Else


            Dim OnlineSupport As Boolean = False

            Dim UserGroup As UltraExplorerBarGroup = TortenixTaskPanel.Groups("Users")
            ' An empty list clears the whole group.
            If CurrentUserList.Count = 0 Then
                UserGroup.Items.Clear()
                Exit Sub
            End If
            ' remove users no longer here

            For idx As Integer = UserGroup.Items.Count - 1 To 0 Step -1
                Dim ebi As UltraExplorerBarItem = UserGroup.Items(idx)
                Dim TestResult As Boolean = False
                For Each UserInfo As dtoCurrentUserInfo In CurrentUserList
                    If CType(ebi.Tag, dtoCurrentUserInfo).MachineID & CType(ebi.Tag, dtoCurrentUserInfo).UserLogonID = UserInfo.MachineID & UserInfo.UserLogonID Then
                        TestResult = True
                        Exit For
                    End If
                Next
                If TestResult = False Then
                    UserGroup.Items.Remove(ebi)
                End If
            Next

            ' add users
            For Each cUser As dtoCurrentUserInfo In CurrentUserList
                Dim ItemFound As Boolean = False
                For Each ebi As UltraExplorerBarItem In UserGroup.Items
                    If CType(ebi.Tag, dtoCurrentUserInfo).MachineID & CType(ebi.Tag, dtoCurrentUserInfo).UserLogonID = cUser.MachineID & cUser.UserLogonID Then
                        ItemFound = True
                        Exit For
                    End If
                Next
                If ItemFound = False Then
                    ' The item key is "CurrentUser/" plus the same identity string, for example
                    ' "CurrentUser/PC01user1".
                    Dim eb As New UltraExplorerBarItem("CurrentUser/" & cUser.MachineID & cUser.UserLogonID)
                    eb.Tag = cUser
                    eb.Text = cUser.UserLogonID & " on " & cUser.MachineID
                    eb.Settings.AppearancesSmall.Appearance.Image = My.Resources.Users16
                    UserGroup.Items.Add(eb)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Only ReceivingCall events produce a notification; all other call event types are ignored.
    ''' </summary>
    Private Sub OnCallEvent(ByVal CallEventType As Tortenix.CoreV4.IPPhoneManager.CallEventTypeEnum, RemoteCallEventType As Tortenix.CoreV4.IPPhoneManager.CallEventTypeEnum, CallName As String, RemoteCallName As String, OIDCall As String)

        Select Case CallEventType
            Case Tortenix.CoreV4.IPPhoneManager.CallEventTypeEnum.ReceivingCall
                Dim TempNotifyData As New NotifyData
                TempNotifyData.NotifyDataType = NotifyData.NotifyDataTypeEnum.IPPhoneManagerReceiving
                TempNotifyData.Title = "IP Phone Manager"
                TempNotifyData.Info = ""
                TempNotifyData.CallID = OIDCall
                TempNotifyData.CallerName = RemoteCallName
                TempNotifyData.Type = TortenixUpdate.BalloonMessageType.IPPhoneReceiving

                ' Routed through the worker's ReportProgress so the balloon is shown by
                ' bwUpdate_ProgressChanged.
                bwUpdate.ReportProgress(0, TempNotifyData)

        End Select

    End Sub

#End Region

#Region " Widgets "
    Private Sub DisplayWidgets()

    End Sub

    Private Sub LoadWidget(WidgetKey As String, ColumnNo As Byte)
        ' WidgetKey must have the form "Category/Class". For example, "Sales/TopCustomers" gives
        ' the category "Sales" and the class "TopCustomers". A key without "/" fails on the (1)
        ' index.
        Dim CategoryKey As String = WidgetKey.Split(CType("/", Char))(0)
        Dim WidgetClass As String = WidgetKey.Split(CType("/", Char))(1)


        Dim BurstAssembly As Assembly = Nothing


        BurstAssembly = Assembly.GetCallingAssembly()

        If Not BurstAssembly Is Nothing Then

            Dim myFilter As New TypeFilter(AddressOf InterfaceFilter)
            Dim i As Integer
            Dim typeObj As Type

            '  Get the array of types in the  assembly.
            i = 0
            For Each typeObj In BurstAssembly.GetTypes()
                i += 1
                If typeObj.IsClass Then
                    Dim myObjects() As Object
                    ' interogate type for interfaces
                    myObjects = typeObj.FindInterfaces(myFilter, "IWidget")
                    If myObjects.Length <> 0 Then
                        If typeObj.Name = WidgetClass Then
                            LoadedWidgets.Add(CategoryKey & "/" & WidgetClass, New Widget(CategoryKey, typeObj, ColumnNo))
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' TypeFilter callback for FindInterfaces. It compares only the simple type name with the
    ''' criteria text, so the namespace is ignored.
    ''' </summary>
    Private Function InterfaceFilter(typeObj As Type, criteriaObj As [Object]) As Boolean
        ' Determine whether the type being inspected has a name that matches the criteria object.
        If typeObj.Name = criteriaObj.ToString() Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " Definitions loading from Definition directories "

    Private Sub LoadMenuDefinition(DefinitionType As String)

        Dim LocationString As String = ""
        ' A configured SharedLocation replaces the local folder
        ' CommonApplicationData\Tortenix\<Product.Key>\<DefinitionType>\.
        If curConfiguration.SharedLocation <> "" Then
            LocationString = curConfiguration.SharedLocation & "\" & DefinitionType & "\"
        Else
            LocationString = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key & "\" & DefinitionType & "\"
        End If

        ' The folder is only read if it exists; otherwise nothing is loaded for this
        ' DefinitionType and no error is raised.
        Dim RootDirectory As New IO.DirectoryInfo(LocationString)
        If RootDirectory.Exists Then
            LoadMenuFromDefinitions(DefinitionType, 1, RootDirectory, Nothing, Nothing, Nothing)
        End If


    End Sub


#Region " Code smoothing "

    ''' <summary>
    ''' Suspends layout on the form and its main containers so that bulk changes are laid out once.
    ''' Each call must be paired with ResumeFormLayout.
    ''' </summary>
    Private Sub SuspendFormLayout()
        UltraTabPageControl2.SuspendLayout()
        pnlConsoleSearch.SuspendLayout()
        UltraTabPageControl3.SuspendLayout()
        pnlActiveBar.SuspendLayout()
        SplitTaskBar.Panel1.SuspendLayout()
        frmConsole_Fill_Panel.SuspendLayout()
        TortenixTaskPanel.SuspendLayout()
        SplitTaskBar.Panel2.SuspendLayout()
        SplitTaskBar.SuspendLayout()
        tcDisplay.SuspendLayout()
        ActiveBar.SuspendLayout()
        SuspendLayout()
    End Sub

    ''' <summary>
    ''' Resumes the containers and then the form itself, and passing True runs any pending layout.
    ''' The search panel also gets an explicit PerformLayout.
    ''' </summary>
    Private Sub ResumeFormLayout()
        UltraTabPageControl2.ResumeLayout(True)
        pnlConsoleSearch.ResumeLayout(True)
        pnlConsoleSearch.PerformLayout()
        UltraTabPageControl3.ResumeLayout(True)
        pnlActiveBar.ResumeLayout(True)
        frmConsole_Fill_Panel.ResumeLayout(True)
        TortenixTaskPanel.ResumeLayout(True)
        SplitTaskBar.Panel1.ResumeLayout(True)
        SplitTaskBar.Panel2.ResumeLayout(True)
        SplitTaskBar.ResumeLayout(True)
        tcDisplay.ResumeLayout(True)
        ActiveBar.ResumeLayout(True)
        ResumeLayout(True)
    End Sub

#End Region

#End Region

End Class
