Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.Win32
Imports Tortenix.Connector
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataProxy
Imports System.IO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Tortenix.Manager.DataObject
Imports Newtonsoft.Json

Partial Friend Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

    Private Function CheckForLoginOK() As Boolean
        Dim dr As Boolean = True

        If LoginInProgress = False AndAlso Tortenix.CoreV4.Common.isDomainLogin = False AndAlso Tortenix.CoreV4.Common.curConfiguration.LogoutPeriod > 0 Then
            If DateDiff(DateInterval.Minute, mdlShare.LastActivityDateStamp, Now) > Tortenix.CoreV4.Common.curConfiguration.LogoutPeriod Then
                LoginInProgress = True
                Dim lnop As Integer = 0
                Dim bContinue As Boolean = True
                Dim strDefaultLoginID As String = ""
                Dim strPassword As String = ""

                While bContinue = True
                    lnop += 1
                    Dim LoginWE As winUserLogin = New winUserLogin
                    Try
                        LoginWE.txtLoginID.Text = My.Computer.Registry.GetValue(String.Format("{0}{1}", "HKEY_CURRENT_USER\SOFTWARE\Tortenix\", Tortenix.CoreV4.Common.Product.Key), "UserLoginID", "")
                    Catch ex As Exception
                    End Try
                    Select Case LoginWE.ShowDialog()
                        Case True
                            strDefaultLoginID = LoginWE.txtLoginID.Text
                            strPassword = LoginWE.txtPassword.Password
                        Case Else
                            Return False
                    End Select

                    ' Ok we now check the details entered
                    If Tortenix.CoreV4.Common.CurrenttblUser.LoginPassword = strPassword Then
                        bContinue = False
                    Else
                        If lnop >= 5 Then
                            Tortenix.CoreV4.CoreFunctions.ShowMessage("Sorry but your password is invalid", "Check User")
                            Return False
                        Else
                            Select Case Tortenix.CoreV4.CoreFunctions.Question("Sorry but your password is invalid - Would you like to Try Again?", "Check User")
                                Case dr

                                Case Else
                                    Return False
                            End Select
                        End If
                    End If
                End While
            End If
        End If
        LoginInProgress = False
        Return True
    End Function

    Private Sub DisplayToDayPage()
        tcDisplay.Tabs("TodayPage").Selected = True
        TortenixDashboardWelcome.RestartAdvert()
    End Sub

    Public Function OpenDatabase() As Boolean
        Dim dr As Boolean = True

        Dim lnpo As Integer

        ' Common can define a default cloud server and if so we want to force our use of this
        ManagerCloudService.SecureWebServerLocation = Nothing

        ' Ok firstly ensure that we have defined the customer No to run for
        If ConnectorSharedData.curConnection Is Nothing Then
            ' We have to define this, lets look for it
            Dim Connections As List(Of Connection) = GetDatabaseConnections()
            If Connections.Count <> 0 Then
                ConnectorSharedData.curConnection = Connections.Item(0)
            Else
                Dim DBCon As winDatabaseConnection = New winDatabaseConnection
                DBCon.NewConnection(Connections)
                DBCon.Topmost = True
                If DBCon.ShowDialog = True Then
                Else
                    Return False
                End If
                Connections = GetDatabaseConnections()
                If Connections.Count <> 0 Then
                    ConnectorSharedData.curConnection = Connections.Item(0)
                Else
                    Return False
                End If
            End If
        End If

        If ConnectorSharedData.curConnection.TortenixCustomerNo = 0 Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Invalid Configuration File - Customer No must be greater than 0.", "Connect to database")
            Return False
        Else
            ' Always start with the online cloud location
            CoreV4.DashboardCloudService.SecureWebServerLocation = Nothing

            ' Ok next check which Web Service to use
            If ConnectorSharedData.isUsingLocalCloudDatabase = True Then
                ' Ok we will be using a local connection
                Using CM As ConfigurationManager = New ConfigurationManager(Nothing)
                    CM.SetLocalCloudSQLConnection()
                End Using
            End If

            ' To retrieve the customer record we can always use the cloud web service
            Dim strErrorMessage As String = ""
            Dim CustomerData As Customer = New Customer

            While True
                Try
                    '*********************************************************************************************
                    ' This is not ideal but we currently do not have a way to pick up which web service
                    ' to use as the customer record will not have been loaded yet and because we are
                    ' using a dynamic structure with lower mid and top services so our SQL Server details are
                    ' held within the customer record
                    ' We get around this by always using the Cloud Services for our customer data
                    '**********************************************************************************************
                    TortenixCustomer.ManagerWebserver = 4

                    ' Next phase is to grab the customer record
                    Common.CurrentCustomer = CustomerData.LoadCustomer(ConnectorSharedData.curConnection.TortenixCustomerNo, ConnectorSharedData.curConnection.TortenixPassword)

                    ' An now we define the Connection Key
                    Common.ConnectionKey = New Tortenix.DataObject.ConnectionContext(Common.CurrentCustomer.ConnectionKey)

                    ' From now on all SQL Database activity will be handled by the new Connection Key
                    TortenixCustomer.ManagerWebserver = Common.CurrentCustomer.SQLServer
                    Dim tstring As String = ManagerCloudService.SecureWebServerLocation
                    Exit While
                Catch e As Exception
                    ' Ok we could not connect to the DataBase - Would you like to Retry
                    If Tortenix.CoreV4.CoreFunctions.Question(String.Format("Could not load customer record - {0} - Retry", e.Message), "Connect to database") = False Then
                        Return False
                    End If
                End Try

            End While

            If Common.RunAsLicensedProduct Then
                Select Case Common.CurrentCustomer.ProductId
                    Case TortenixProductID.Lite
                        Common.Product = New TortenixEnsembleLite
                    Case TortenixProductID.Enterprise
                        Common.Product = New TortenixEnsembleEnterprise
                    Case TortenixProductID.Quorum
                        Common.Product = New TortenixQuorum
                    Case TortenixProductID.Aquiant
                        Common.Product = New TortenixAquiant
                End Select
            End If

            ' Now the customer data is loaded so the connection key is live
            Try
                Using CM As ConfigurationManager = New ConfigurationManager(Common.ConnectionKey)
                    lnpo = CM.GetDatabaseMajor
                End Using
            Catch ex As Exception
                If lnpo = 0 Then
                    ' Ok we definitely cannot connect to the database
                    Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Failed to connect to customer database", "Open Database check")
                ElseIf lnpo = -1 Then
                    Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("GetDatabaseMajor returned -1", "Open Database check")
                End If
                Return False


            End Try

            If CheckForDatabaseUpdates() = False Then
                Return False
            End If

            ' Ok check if the database version is ok
            Using DBU As DatabaseUpdate = New DatabaseUpdate(Common.ConnectionKey)
                Dim lnpMajor As Integer = 0
                Dim lnpMinor As Integer = 0
                Dim lnpPointRelease As Integer = 0
                Dim dtoDBVersion As dtoDatabaseVersion = New dtoDatabaseVersion
                If DBU.ValidateApplicationVersion(lnpMajor, lnpMinor, lnpPointRelease, dtoDBVersion) = False Then
                    ' for some reason we have a wrong database version
                    Dim ucWrongVersion As New frmWrongVersion
                    ucWrongVersion.Display(lnpMajor, lnpMinor, lnpPointRelease, dtoDBVersion)
                    If ucWrongVersion.UpdateSucceeded Then
                        Application.Exit()
                        Return False
                    Else
                        Application.Exit()
                        Return False
                    End If
                End If
            End Using

            ' Now check the database state
            If Common.CurrentDatabaseState = Tortenix.CoreV4.Common.DatabaseStates.RequiresUpdate Then
                Dim ucDB As New frmDatabaseUpdate
                ucDB.Display(Tortenix.CoreV4.Common.DatabaseUpdateOptions.NameOnly)
            ElseIf Common.CurrentDatabaseState = Tortenix.CoreV4.Common.DatabaseStates.RequiresFullUpdate Then
                Dim ucDB As New frmDatabaseUpdate
                ucDB.Display(Tortenix.CoreV4.Common.DatabaseUpdateOptions.Update)
            End If


            ' Now make sure that we have all the curConfiguration Parameters
            If Common.CurrentDatabaseState = Tortenix.CoreV4.Common.DatabaseStates.OK Then

                ' Ok as we are connected grab the curConfiguration settings
                Try
                    Using CM As ConfigurationManager = New ConfigurationManager(Common.ConnectionKey)
                        Common.curConfiguration = CM.GetConfiguration
                    End Using
                Catch ex As Exception
                    Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Failed to connect with error - " & ex.Message, "Connect to database")
                    Return False
                End Try

                If Common.curConfiguration.BusinessName = "" Then
                    If Common.PluginDefinition.RunDatabaseSetUpWizard = False Then
                        Tortenix.CoreV4.CoreFunctions.ShowMessage("Please re-run Tortenix when you are ready to define your database", "Set up database")
                        Return False
                    End If
                End If

                ' Now make sure that we have a record of the user who is logged in
                Dim strPrimaryKey As String = ""
                Dim strUserLogin As String = ""
                Dim strUserPassword As String = ""
                Dim lnpLoopCounter As Integer = 0
                Dim bContinue As Boolean = True

                While bContinue = True
                    lnpLoopCounter += 1
                    Select Case Common.curConfiguration.LoginMethod
                        Case UserLoginMethod.Domain
                            Common.isDomainLogin = True
                            If DebugUserName = "" Then
                                strPrimaryKey = System.Environment.UserName
                            Else
                                strPrimaryKey = DebugUserName
                            End If

                        Case UserLoginMethod.Login
                            Common.isDomainLogin = False
                            Dim LoginWE As winUserLogin = New winUserLogin
                            Try
                                LoginWE.txtLoginID.Text = My.Computer.Registry.GetValue(String.Format("{0}{1}", "HKEY_CURRENT_USER\SOFTWARE\Tortenix\", Tortenix.CoreV4.Common.Product.Key), "UserLoginID", "")
                            Catch ex As Exception
                            End Try
                            Select Case LoginWE.ShowDialog()
                                Case True
                                    strUserLogin = LoginWE.txtLoginID.Text
                                    strUserPassword = LoginWE.txtPassword.Password
                                Case Else
                                    Return False
                            End Select

                        Case UserLoginMethod.DomainWithVerification
                            Dim userIdentity As System.Security.Principal.WindowsIdentity
                            userIdentity = System.Security.Principal.WindowsIdentity.GetCurrent
                            If Environment.UserDomainName = "" OrElse Environment.UserDomainName <> Common.curConfiguration.DomainName Then
                                Common.isDomainLogin = False
                                Dim LoginWE As winUserLogin = New winUserLogin
                                Try
                                    LoginWE.txtLoginID.Text = My.Computer.Registry.GetValue(String.Format("{0}{1}", "HKEY_CURRENT_USER\SOFTWARE\Tortenix\", Tortenix.CoreV4.Common.Product.Key), "UserLoginID", "")
                                Catch ex As Exception
                                End Try
                                Select Case LoginWE.ShowDialog()
                                    Case True
                                        strUserLogin = LoginWE.txtLoginID.Text
                                        strUserPassword = LoginWE.txtPassword.Password
                                    Case Else
                                        Return False
                                End Select
                            Else
                                ' Now that we have established that we are definitely logged into the correct domain we an focus on identifing the correct user
                                Common.isDomainLogin = True
                                If DebugUserName = "" Then
                                    strPrimaryKey = System.Environment.UserName
                                Else
                                    strPrimaryKey = DebugUserName
                                End If
                            End If

                    End Select

                    ' Ok with these details we have to find a user
                    Dim strTestError As String = ""
                    Using Users As User = New User(Common.ConnectionKey)
                        If Common.isDomainLogin = True Then

                            If strPrimaryKey = "" Then
                                ' Ok we are trying to define a login based upon a domain
                                ' Options 1) We have not got a domain Loginname 2) Domain Login is not verifying
                                Tortenix.CoreV4.CoreFunctions.ShowMessage("Your system is current setup to expect a Windows Domain Login but you do not seem to have one.  Please check that you are logged into a Windows Domain and try again", "Check User")
                                Return False
                            End If

                            Common.CurrenttblUser = Users.GetUserByDomainLoginID(strPrimaryKey)
                        Else
                            ' Login based on details entered at the login stage
                            Common.CurrenttblUser = Users.GetUserByZendevioLogin(strUserLogin, strUserPassword, strTestError)
                        End If
                    End Using

                    If Mid(My.Computer.Name, 1, 7).ToLower() = "tortenix" Then
                        ' Now this bit is a shortcut for when we are running Q/A
                        If IsNothing(Common.CurrenttblUser) Then
                            Dim winX As frmEmulateUser = New frmEmulateUser

                            winX.Display()

                            Using Users As User = New User(Common.ConnectionKey)
                                If winX.UserDomainLogin = "TortenixSupport" Then
                                    Common.CurrenttblUser = Users.ConnectToSupportUser
                                Else
                                    Common.CurrenttblUser = Users.GetUserByDomainLoginID(winX.UserDomainLogin)
                                End If
                            End Using
                            bContinue = False
                        End If
                    End If

                    If IsNothing(Common.CurrenttblUser) Then
                        Dim strInvalid As String
                        If Common.isDomainLogin = True Then
                            strInvalid = String.Format("Sorry {0} but you are not registered as a current user - Please contact your office administrator and ask them to add you to the list of users.  They do this by simply running the software and navigating to the list of users and adding your login details", strPrimaryKey)
                            ' Log An invalid Login
                            Using Users As User = New User(Common.ConnectionKey)
                                Users.LogInvalidLogIn(strPrimaryKey, My.Computer.Name, strInvalid)
                            End Using

                            ' Ok we have no user this cannot be good
                            Tortenix.CoreV4.CoreFunctions.ShowMessage(strInvalid, "Check User")
                            Return False
                        Else
                            If strTestError <> "" Then
                                ' Ok we may have a special error with login
                                Using Users As User = New User(Common.ConnectionKey)
                                    Users.LogInvalidLogIn(strUserLogin, My.Computer.Name, strTestError)
                                End Using
                                Tortenix.CoreV4.CoreFunctions.ShowMessage(strTestError, "Check User")
                                Return False
                            End If
                            ' Ok we have no user so this cannot be good - try Again or exit
                            If lnpLoopCounter >= 5 Then
                                strInvalid = "Sorry but this login is not registered as a user in this database"
                                Using Users As User = New User(Common.ConnectionKey)
                                    Users.LogInvalidLogIn(strUserLogin, My.Computer.Name, strInvalid)
                                End Using
                                Tortenix.CoreV4.CoreFunctions.ShowMessage(strInvalid, "Check User")
                                Return False
                            Else
                                Select Case Tortenix.CoreV4.CoreFunctions.Question(String.Format("Sorry {0} but this login is not registered as a user in this database - Would you like to Try Again", strUserLogin), "Check User")
                                    Case dr
                                        Continue While
                                    Case Else
                                        Return False
                                End Select
                            End If
                        End If
                    End If

                    If IsNothing(Common.CurrenttblUser.tblContact) Then
                        Using Contacts As Contact = New Contact(Common.ConnectionKey)
                            Common.CurrenttblUser.tblContact = Contacts.GetContact(Common.CurrenttblUser.UserID)
                        End Using
                    End If

                    If Common.CurrenttblUser.AllowBackOfficeAccess = False Then
                        Dim strError As String = "Sorry but you have not been allocated access to the Ensemble Back Office System - Please see your office administrator"
                        Using Users As User = New User(Common.ConnectionKey)
                            Users.LogInvalidLogIn(If(Common.isDomainLogin, strPrimaryKey, strUserLogin), My.Computer.Name, strError)
                        End Using
                        Tortenix.CoreV4.CoreFunctions.ShowMessage(strError, "Check User")
                        Return False
                    End If

                    If Common.CurrenttblUser.Archive = True Then
                        Dim strError As String = "Sorry but your account has been disabled - Please see your office administrator"
                        Using Users As User = New User(Common.ConnectionKey)
                            Users.LogInvalidLogIn(If(Common.isDomainLogin, strPrimaryKey, strUserLogin), My.Computer.Name, strError)
                        End Using
                        Tortenix.CoreV4.CoreFunctions.ShowMessage(strError, "Check User")
                        Return False
                    End If

                    ' Save Last Login
                    Try
                        If Common.isDomainLogin = False Then My.Computer.Registry.SetValue(String.Format("{0}{1}", "HKEY_CURRENT_USER\SOFTWARE\Tortenix\", Tortenix.CoreV4.Common.Product.Key), "UserLoginID", strUserLogin)
                    Catch ex As Exception
                    End Try
                    bContinue = False
                End While

                ' Everything gets managed off of the Manager Data Proxy so we set all the details we need here
                TortenixCustomer.ManagerCurrentCustomerNo = Common.CurrentCustomer.CustomerNo
                TortenixCustomer.ManagerCurrentCustomerName = Common.CurrentCustomer.CustomerName
                TortenixCustomer.ManagerCurrentUserName = Common.CurrenttblUser.tblContact.FirstName + " " + Common.CurrenttblUser.tblContact.LastName
                ' Check the License
                If CheckLicence() = False Then
                    ' Ok License failure due to incorrect License - Log out
                    Dim strInvalid As String = "Licence Check Failed - Program will terminate"
                    ' Log An invalid Login
                    Using Users As User = New User(Common.ConnectionKey)
                        Users.LogInvalidLogIn(strPrimaryKey, My.Computer.Name, strInvalid)
                    End Using
                    Tortenix.CoreV4.CoreFunctions.ShowMessage(strInvalid, "Check Licence")
                    Return False
                End If

                ' Now that the user is logged in we can read the User Preferences
                DisplaySettings.DeSerialize(Common.CurrenttblUser.DisplaySettings)

                '  Theme This
                With Common.CurrenttblUser
                    Tortenix.CoreV4.StyleManager.EnsureValidStyleList(.Theme)
                End With

                ' Style Manager attempt to load file with that name
                Try
                    Infragistics.Win.AppStyling.StyleManager.Load(Application.StartupPath & "\Styles\Tortenix" & Tortenix.CoreV4.Common.CurrenttblUser.Theme & ".isl")
                Catch ex As Exception

                    Try
                        ' Now we had a failed attempt to load That so we can go to defaultstyle instead
                        Tortenix.CoreV4.Common.CurrenttblUser.Theme = "Black"
                        Infragistics.Win.AppStyling.StyleManager.Load(Application.StartupPath & "\Styles\Tortenix" & Tortenix.CoreV4.Common.CurrenttblUser.Theme & ".isl")
                    Catch ex2 As Exception
                        Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Problem opening Style file " & ex2.Message, "Apply Style")
                    End Try
                End Try

                Tortenix.CoreV4.StyleManager.EnsureStyleImagesExist()

                LoadFunctionFavourites()

                StatusBar.Panels(4).Text = "ConnectionID : " & ConnectorSharedData.curConnection.TortenixCustomerNo

                RefreshCloudServiceStatus()

                StatusBar.Panels(2).Text = Common.CurrenttblUser.ActualLoginID
                StatusBar.Panels(3).Text = AppDomain.CurrentDomain.BaseDirectory

                cboRecordList.DisplayLayout.Override.RowAlternateAppearance.BackColor = Tortenix.CoreV4.StyleManager.RowAlternateBackColor

                Return True
            End If
        End If
        Return False
    End Function


    Public Sub RefreshCloudServiceStatus()
        If ConnectorSharedData.isUsingLocalCloudDatabase Then
            StatusBar.Panels(0).Text = String.Format("Local Cloud - {0}", ConnectorSharedData.ReleaseLevel)
            StatusBar.Panels(1).Text = String.Format("{0}\{1}", ConnectorSharedData.curConnection.SQLServerName, ConnectorSharedData.curConnection.SQLDatabaseName)
        Else
            StatusBar.Panels(0).Text = String.Format("{0} - {1}/{2}/{3}", "Tortenix Cloud", ConnectorSharedData.ReleaseLevel, ManagerCloudService.ServiceServerType, DashboardCloudService.ServiceServerType)
            StatusBar.Panels(1).Text = DashboardCloudService.SecureWebServerLocation
        End If
    End Sub

    Public Sub ChangeDatabase(OrgConnection As Connection)
        Try
            ' Ok has anything be left open
            Dim I As Integer
            Dim OpenForm As Form
            Dim OpenFormTitles As String = ""
            For Each OpenForm In Common.OpenForms
                If OpenForm.Name = "frmFind" Then
                    OpenForm.Close()
                Else
                    I += 1
                    OpenFormTitles += OpenForm.Text + vbNewLine
                End If
            Next

            If I <> 0 Then
                ' Ok we have open forms
                Dim MR As DialogResult = CoreFunctions.Prompt("The following forms are still open" + vbNewLine + vbNewLine + OpenFormTitles + vbNewLine + vbNewLine + "Do you want to continue changing the database?", "Closing", MessageBoxButtons.YesNoCancel)
                Select Case MR
                    Case Windows.Forms.DialogResult.Yes

                    Case Else
                        Return
                End Select

                ' Ok we need to loop thru and close all open forms
                Dim ForstCloseList As ArrayList = New ArrayList(Common.OpenForms.Count)
                Dim Index As Integer = 0
                For Each OpenForm In Common.OpenForms
                    ForstCloseList.Add(OpenForm)
                    Index += 1
                Next
                Dim LastIndex As Integer = ForstCloseList.Count - 1
                For Index = 0 To LastIndex

                    ForstCloseList(Index).Close()
                Next

            End If

            Dim HostName As String
            Try
                HostName = System.Net.Dns.GetHostEntry("localhost").HostName
            Catch ex As Exception
                HostName = ""
            End Try
            TortenixDashboardWelcome.PauseAdvert()

            Dim winCDB As winChangeDatabase = New winChangeDatabase

            If winCDB.ShowDialog = True Then
                ' Ok we have changed database so we need to update the current user to be no longer expired
                Using LC As License = New License(Common.ConnectionKey)
                    LC.CurrentUserExpire(HostName)
                End Using


                LicenceValidated = False

                CoreV4.ConnectionSettingsManager.SaveSettings()

                ConnectorSharedData.curConnection = CType(winCDB.lbConnections.SelectedItem, Connection)

                Common.CurrenttblUser = Nothing

                ' Wait for the background process to stop
                While BackgroundProcess <> enumBackgroundProcess.Stopped
                    BackgroundProcess = enumBackgroundProcess.StopRequested
                    Application.DoEvents()
                    Thread.Sleep(1000)
                End While

                If OpenDatabase() = True Then
                    UpdateMenu()

                    Dim CurGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
                    CurGroup = TortenixTaskPanel.Groups("Users")
                    CurGroup.Items.Clear()

                    Using LM As License = New License(Common.ConnectionKey)
                        ListCurrentUsers(LM.GetCurrentUsers)
                    End Using

                    MenuDockingManager.Ribbon.SelectedTab = MenuDockingManager.Ribbon.Tabs("Home")
                    tcDisplay.Tabs("TodayPage").Selected = True

                    PaintFormTitleBar()

                    MenuDockingManager.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu()

                    MenuDockingManager.Tools("TortenixToday").SharedProps.AppearancesLarge.Appearance.Image = CoreV4.StyleManager.Logo32
                    MenuDockingManager.Tools("TortenixToday").SharedProps.AppearancesSmall.Appearance.Image = CoreV4.StyleManager.Logo16

                Else
                    ' Ok we have a failed sign on
                    ' Ok here we assume that we have failed to connect to the new database so we must try to connect back to the original one
                    ConnectorSharedData.curConnection = OrgConnection
                    If OpenDatabase() = False Then
                        Application.Exit()
                    End If
                End If

                ' Now we can restart the background process
                bwUpdate.RunWorkerAsync()
                BackgroundProcess = enumBackgroundProcess.Running

            End If
            ' Now for house keeping - Whatever the outcome of that we want to switch back to the start page
            tcMaster.Tabs.Item("Display").Selected = True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Failed to change database due to the following error - " & ex.Message, "Change Database")
        End Try
    End Sub

End Class
