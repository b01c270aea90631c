' Console form that hosts the dashboard and runs its whole session. The constructor points both
' proxy families at this solution's data instance. CompleteInitialisation publishes the form in
' CoreV4.Common, builds menus and layout, and starts the background update worker. Shown adds the
' welcome view and widgets, and Activated re-checks the login after an idle period. Closing saves
' the user's layout, widgets and favourites, then releases the licence.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing
Imports Infragistics.Win
Imports System.Windows.Forms.Integration
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.DataObject


Partial Friend Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' While no handle exists, the value is forced to False and the handle is created, so that call
    ''' builds the window without showing it. Later calls pass the requested visibility through
    ''' unchanged.
    ''' </summary>
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If Not Me.IsHandleCreated Then
            value = False
            Me.CreateHandle()
        End If
        MyBase.SetVisibleCore(value)
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If Me.SplitTaskBar.Width < 0 Then Me.SplitTaskBar.Width = 201
        ' Keeps the second panel 200 pixels wide; a 900-pixel split puts the splitter at 700.
        If Me.SplitTaskBar.Width > 200 Then Me.SplitTaskBar.SplitterDistance = Me.SplitTaskBar.Width - 200

        ' The drop-down is 1.75 times the combo's width, so a 200-pixel combo opens 350 pixels
        ' wide.
        Me.cboRecordList.MaxDropDownItems = 12 : Me.cboRecordList.DropDownWidth = Me.cboRecordList.Width * 1.75

        ' Set global database settings to default to local databases
        ' The Zendevio proxies take their web client from a factory; they share one client.
        Dim ZendevioHttpClient As New System.Net.Http.HttpClient()
        ' The factory wraps the same client in an already-completed task, so every request from
        ' these proxies reuses one HttpClient instance.
        Global.Zendevio.DataProxy.ZendevioBaseProxy.SetWebAccessDefaults(Function() System.Threading.Tasks.Task.FromResult(ZendevioHttpClient), False)
        Global.Zendevio.DataProxy.ZendevioProxyHelper.DataMgrInstance = Tortenix.Xperios.Core.DataEnums.DataMgrInstanceEnum.ThisSolutionInstance

        ' The Tortenix proxies are given the same local defaults as the Zendevio ones, so both
        ' families use this solution's instance.
        Tortenix.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(False)
        Tortenix.DataProxy.ProxyHelper.DataMgrInstance = Tortenix.Xperios.Core.DataEnums.DataMgrInstanceEnum.ThisSolutionInstance

    End Sub

    ''' <summary>
    ''' Sets Initialised, and Activated skips its login check until that flag is set.
    ''' </summary>
    Public Sub CompleteInitialisation()

        Dim DashboardAssembly As DashboardCommunicationInfo = New DashboardCommunicationInfo

        ' Publishes the assembly and this form through CoreV4.Common so shared code can reach the
        ' console.
        CoreV4.Common.DashboardBaseAssembly = DashboardAssembly.GetAssembly
        CoreV4.Common.DashboardConsole = Me

        Application.EnableVisualStyles()

        Me.ActiveBar.Visible = False
        Me.SplitTaskBar.Panel2Collapsed = True

        Try
            ' If the lookup fails, ComputerName is the empty string, and that value is later
            ' passed to the licence expiry at closing.
            ComputerName = System.Net.Dns.GetHostEntry("localhost").HostName
        Catch ex As Exception
            'Assume that this is not a network environment
            ComputerName = ""
        End Try

        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)


        ' Each BeginInit is matched by an EndInit after the menus, documents and size are set, so
        ' these controls apply the changes in one pass.
        Me.ActiveBar.BeginInit()
        Me.tcDisplay.BeginInit()
        Me.TortenixTaskPanel.BeginInit()
        Me.tcMaster.BeginInit()

        Me.UpdateStyles()

        Me.cboSearch.Location = Me.TxtSearch.Location

        Me.cboSearch.Location = Me.TxtSearch.Location

        AddHandler TortenixUpdateInstance.NotifyRequest, AddressOf Me.TortenixUpdate_NotifyRequest


        Me.BackgroundElapseMinutes = CheckForUpdateAfter

        Me.Initialised = True

        ' Starts the idle clock that frmConsole_Activated measures against.
        mdlShare.LastActivityDateStamp = Now

        Me.RibbonExtender.ExtendHelp = True

        Me.MenuDockingManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu


        Me.MenuDockingManager.Tools("TortenixToday").SharedProps.AppearancesLarge.Appearance.Image = StyleManager.Logo32

        Me.MenuDockingManager.Tools("TortenixToday").SharedProps.AppearancesSmall.Appearance.Image = StyleManager.Logo16

        ' The title bar is painted only once a product has been set.
        If Not Common.Product Is Nothing Then PaintFormTitleBar()
        Me.Icon = StyleManager.Icon

        Me.PopulateFunctionList()

        ' The function list is filled twice: once by default and once into FunctionListDoc.
        Me.PopulateFunctionList(Me.FunctionListDoc)

        ' For each definition kind, the documents load before their menu definition.
        LoadInsightDocuments("QueryDefinitions")
        LoadInsightDocuments("DocumentDefinitions")
        LoadMenuDefinition("QueryDefinitions")
        LoadMenuDefinition("DocumentDefinitions")

        ' Places the form at the top-left corner, 1600 pixels wide and as tall as the working
        ' area. Shown may maximise it later.
        Dim workingRectangle As Rectangle = (System.Windows.Forms.Screen.GetWorkingArea(Me))
        Me.Top = 0
        Me.Left = 0
        Me.Width = 1600
        Me.Height = workingRectangle.Height

        Me.ActiveBar.EndInit()
        Me.TortenixTaskPanel.EndInit()
        Me.tcDisplay.EndInit()
        Me.tcMaster.EndInit()

        ' The status bar shows the secure web server location only when the local cloud database
        ' is not in use.
        If ConnectorSharedData.isUsingLocalCloudDatabase = False Then Me.StatusBar.Panels(1).Text = DashboardCloudService.m_SecureWebServerLocation

        Me.tcMaster.Tabs(1).Selected = True
        Me.tcDisplay.SelectedTab = Me.tcDisplay.Tabs("TodayPage")
        If Me.MenuDockingManager.Tools.Exists("ShowDiagnostics") Then Me.MenuDockingManager.Tools("ShowDiagnostics").SharedProps.Shortcut = Shortcut.CtrlQ

        ' The worker starts only after the UI is built. Closing cancels it if it is still busy.
        Me.bwUpdate.RunWorkerAsync()
        Me.BackgroundProcess = enumBackgroundProcess.Running

    End Sub
#Region " Window Events"

    Private Sub frmConsole_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Layout is suspended while the task pane and welcome view are built. The Finally block
    ''' resumes it and pumps messages even if the exception is rethrown.
    ''' </summary>
    Private Sub frmConsole_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Me.SuspendFormLayout()


            Me.ActiveBar.Visible = True

            ' Restores the task pane state that the user had when Closing last saved it.
            If Common.CurrenttblUser.ShowTaskPane Then
                Me.SplitTaskBar.Panel2Collapsed = False
            Else
                Me.SplitTaskBar.Panel2Collapsed = True
            End If

            Me.TortenixDashboardWelcome = New TortenixDashboardWelcome

            Me.TortenixDashboardWelcome.SetTortenixDashboardUserName("Welcome " + Common.CurrenttblUser.tblContact.FirstName + " " + Common.CurrenttblUser.tblContact.LastName)
            Me.TortenixDashboardWelcome.SetBackground()
            Me.ElementHost.Child = Me.TortenixDashboardWelcome

        Catch ex As Exception
            Throw
        Finally
            Me.ResumeFormLayout()
            Application.DoEvents()
        End Try

        ' Widgets are displayed only after layout resumes, and only when no exception escaped the
        ' block above.
        Me.DisplayWidgets()

        Dim workingRectangle As Rectangle = (System.Windows.Forms.Screen.GetWorkingArea(Me))
        ' Working areas narrower than 3000 pixels maximise the form; wider ones keep the
        ' 1600-pixel width.
        If workingRectangle.Width < 3000 Then Me.WindowState = FormWindowState.Maximized

    End Sub

    Private Sub frmConsole_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        If Me.WindowState <> FormWindowState.Minimized Then
            ' DateDiff counts minute boundaries crossed, so a stamp of 10:00:30 and a time of
            ' 10:02:00 give 2 and trigger the check.
            If DateDiff(DateInterval.Minute, mdlShare.LastActivityDateStamp, Now) > 1 Then
                If Me.Initialised Then
                    If Not CheckForLoginOK() Then
                        ' ForceClose makes Closing skip the open-forms prompt.
                        Me.ForceClose = True
                        Me.Close()
                    End If
                    mdlShare.LastActivityDateStamp = Now
                End If
            End If
        End If

    End Sub
    Private Sub frmConsole_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Question's answer is compared with True: only a True answer lets closing continue.
        Dim Cancel As Boolean = True

        If Me.bwUpdate.IsBusy = True Then Me.bwUpdate.CancelAsync()
        Dim OpenFormCount As Integer
        Dim OpenFormNames As String = ""

        ' Find windows are closed outright. Every other open form is counted and its title listed
        ' for the prompt.
        For Each frmTemp As Form In CoreV4.Common.OpenForms
            If frmTemp.Name = "frmFind" Then
                frmTemp.Close()
            Else
                OpenFormCount += 1

                OpenFormNames = OpenFormNames + frmTemp.Text + vbCrLf
            End If

        Next

        If Not Me.ForceClose Then
            ' Any nonzero count is treated as True.
            If OpenFormCount Then
                If CoreFunctions.Question("The following forms are still open" + vbCrLf + vbCrLf + OpenFormNames + vbCrLf + vbCrLf + "Do you want to continue closing Ensemble?", "Closing") <> Cancel Then
                    ' Declining cancels the close before any settings are saved.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        Me.frmConsole_Fill_Panel.Visible = False


        Dim ActualLoginID As String

        ' A debug user name, when set, overrides the real login for the check below.
        If mdlShare.DebugUserName = "" Then
            ActualLoginID = CoreV4.Common.CurrenttblUser.ActualLoginID
        Else
            ActualLoginID = mdlShare.DebugUserName
        End If

        ' The TortenixSupport login saves no settings or favourites and does not release the
        ' licence.
        If ActualLoginID <> "TortenixSupport" Then
            SaveGroupings()
            If Me.SplitTaskBar.Panel2Collapsed = False Then
                CoreV4.Common.CurrenttblUser.ShowTaskPane = True
            Else
                CoreV4.Common.CurrenttblUser.ShowTaskPane = False
            End If


            CoreV4.Common.CurrenttblUser.DisplaySettings = Me.DisplaySettings.Serialize

            CoreV4.Common.CurrenttblUser.WidgetsColumn1 = ""
            CoreV4.Common.CurrenttblUser.WidgetsColumn2 = ""
            Dim Column1List As New List(Of String)
            Dim Column2List As New List(Of String)
            ' Widget keys are grouped by display column and joined with commas. For A and C in
            ' column 1 and B in column 2, this stores "A,C" and "B". Widgets in any other column
            ' are not saved.
            For Each WidgetKey As String In Me.LoadedWidgets.Keys
                Select Case Me.LoadedWidgets(WidgetKey).DisplayColumn
                    Case 1
                        Column1List.Add(WidgetKey)
                    Case 2
                        Column2List.Add(WidgetKey)
                End Select
            Next
            CoreV4.Common.CurrenttblUser.WidgetsColumn1 = String.Join(",", Column1List)
            CoreV4.Common.CurrenttblUser.WidgetsColumn2 = String.Join(",", Column2List)

            ' A failed save is reported to the user, and closing still continues.
            Try

                Dim udcContext As UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, Me.m_FunctionKey)

                Using mgrUser As New User(Tortenix.CoreV4.Common.ConnectionKey)
                    mgrUser.UpdateUserSettings(udcContext, Common.CurrenttblUser)
                End Using


            Catch ex As Exception
                CoreFunctions.ShowErrorMessage("Cannot Save User Preferences - " + ex.Message, "Save Configuration")
            End Try

            Try
                Me.SaveFunctionFavourites()
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage("Cannot Save Function Log - " + ex.Message, "Save Function Log")
            End Try

            Using mgrLicense As New License(Tortenix.CoreV4.Common.ConnectionKey)
                mgrLicense.CurrentUserExpire(ComputerName)
            End Using
        End If
        ' Runs for every login, including support, as do the connection settings below.
        LicenceValidated = False

        ConnectionSettingsManager.SaveSettings()

    End Sub


#End Region

#Region " Main Menu"
    Protected Overrides Sub SetFunctionKey()
        ' This key is the function key passed in the UpdateContext when user settings are saved at
        ' closing.
        Me.m_FunctionKey = "Console"
    End Sub

    Private Sub MenuDockingManager_AfterRibbonTabSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.RibbonTabEventArgs) Handles MenuDockingManager.AfterRibbonTabSelected
        ' Any other ribbon tab leaves the displayed page unchanged.
        Select Case e.Tab.Key
            Case "Home"
                Me.tcDisplay.SelectedTab = Me.tcDisplay.Tabs("TodayPage")
            Case "Records"
                Me.tcDisplay.SelectedTab = Me.tcDisplay.Tabs("ItemList")
        End Select
    End Sub

#End Region

End Class
