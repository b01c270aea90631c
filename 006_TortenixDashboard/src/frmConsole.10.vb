' Works out at startup whether the database can be opened and needs an upgrade, whether this user
' may take a licence, and what the main window's title should say. CheckForDatabaseUpdates and
' CheckLicence report their results through the shared Common state and the LicenceValidated flag.
' PaintFormTitleBar only builds a caption string from product, version and connection details.
Imports Infragistics.Win.UltraWinDataSource
Imports System.ServiceModel

Imports System.Net.Mail
Imports System.Management
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win

Imports Infragistics.Win.UltraWinStatusBar

Imports System.Drawing.Text
Imports System.ComponentModel

Imports Microsoft.Office

Imports Infragistics.Win.UltraWinTabControl

Imports Newtonsoft.Json
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Microsoft.WindowsAzure.Diagnostics

Imports System.Data.SqlServerCe

Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel

Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Infragistics.Win.Misc

Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinSpellChecker

Partial Friend Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Stopped is defined as NotRunning, so both names hold 0 and compare equal.
    ''' </summary>
    Private Enum enumBackgroundProcess
        NotRunning = 0
        Running = 1
        StopRequested = 2
        Stopped = NotRunning
    End Enum


#Region "Backgound Process Code"
    Private Delegate Sub dDisplayToDayPage()

    ''' <summary>
    ''' Returns False only when the major version cannot be read or is -1. Every other path returns
    ''' True, so True means "usable", not "needs an update"; callers must read
    ''' Common.CurrentDatabaseState.
    ''' </summary>
    Private Function CheckForDatabaseUpdates() As Boolean
        Dim DBMajor As Integer = 0
        Dim DBMinor As Integer
        Dim DBRev As Integer
        Dim ReqMajor As Integer
        Dim ReqMinor As Integer
        Dim ReqRev As Integer
        Using tConfig As New ConfigurationManager(Common.ConnectionKey)

            Try
                DBMajor = tConfig.GetDatabaseMajor()
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Open Database")
                Common.CurrentDatabaseState = Common.DatabaseStates.CheckFailed
                Return False
            End Try

            If DBMajor = -1 Then
                CoreFunctions.ShowErrorMessage("The database is Invalid", "Open Database")
                Common.CurrentDatabaseState = Common.DatabaseStates.Invalid
                Return False
            End If

            DBMinor = tConfig.GetDatabaseMinor()
            DBRev = tConfig.GetDatabaseRevision()

            ReqMajor = tConfig.GetReqDatabaseMajor()
            ReqMinor = tConfig.GetReqDatabaseMinor()
            ReqRev = tConfig.GetReqDatabaseRevision()

            ' If the major part, or the minor part within the same major, is behind the required
            ' value, this counts as a major update.
            If ReqMajor > DBMajor OrElse (ReqMajor = DBMajor AndAlso ReqMinor > DBMinor) Then
                Common.CurrentDatabaseState = Common.DatabaseStates.UpdateMajor
                Return True
            End If

            If ReqMajor = DBMajor AndAlso ReqMinor = DBMinor AndAlso ReqRev > DBRev Then
                ' An UpdateMajor already held in the shared state is not downgraded to
                ' UpdateMinor.
                If Common.CurrentDatabaseState <> Common.DatabaseStates.UpdateMajor Then
                    Common.CurrentDatabaseState = Common.DatabaseStates.UpdateMinor
                End If

                Return True
            End If

            ' Reached when the database is at or above the required version, for example 3.4.9
            ' against 3.3.0. The state is left as it was.
            Return True
        End Using

    End Function

    ''' <summary>
    ''' Returns False only when the licence count is exhausted. Every early exit returns True.
    ''' </summary>
    Private Function CheckLicence() As Boolean
        Dim HostName As String
        Try
            ' If the DNS lookup fails, an empty host name is still passed on to the licence calls.
            HostName = System.Net.Dns.GetHostEntry("localhost").HostName
        Catch ex As Exception
            HostName = ""
        End Try

        ' A customer with zero licences, or no logged-in user, skips all checks. LicenceValidated
        ' is not set on this path.
        If Common.CurrentCustomer.NoOfLicences = 0 OrElse Common.CurrenttblUser Is Nothing Then Return True

        ' *** Skip Licensing checks for support type accounts ***
        Dim UserName As String
        ' A non-empty DebugUserName replaces the real login for every check below.
        If DebugUserName = "" Then
            UserName = Common.CurrenttblUser.ActualLoginID
        Else
            UserName = DebugUserName
        End If

        If UserName = "TortenixSupport" Then
            LicenceValidated = True
            Return True
        End If

        Using tLicense As New License(Common.ConnectionKey)
            ' When the limit is reached, the refusal is logged against the machine name before the
            ' user is told.
            If Not tLicense.IsNoOfLicensesOK(HostName, UserName, Common.CurrentCustomer.NoOfLicences) Then
                Using tUser As New User(Common.ConnectionKey)
                    tUser.LogInvalidLogIn(UserName, My.Computer.Name, "All available licenses are being used")
                End Using
                CoreFunctions.ShowInformation("All available licenses are being used - Please Try Later" & vbNewLine & "Please contact TORTENIX for additional licenses", "Check Licenses")
                LicenceValidated = False
                Return False
            End If

            ' Records this host and user as holding a licence once the count check has passed.
            tLicense.UpdateCurrentUser(HostName, UserName)
            LicenceValidated = True
            Return True
        End Using
    End Function

    Private Sub PaintFormTitleBar()
        Dim FormPrefix As String = Common.Product.ModuleName & " V" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductVersion

        ' Customer and database details are added to the title only when
        ' IsRunningOnTortenixMachine returns True.
        If CoreFunctions.IsRunningOnTortenixMachine() Then
            Dim DatabaseName As String = String.Empty
            ' A local or cloud SQL connection shows server\database. Otherwise the secure web
            ' server location is shown.
            If ConnectorSharedData.isUsingLocalCloudDatabase Then
                DatabaseName = String.Format("{0}\{1}", ConnectorSharedData.curConnection.SQLServerName, ConnectorSharedData.curConnection.SQLDatabaseName)
            Else
                DatabaseName = DashboardCloudService.SecureWebServerLocation
            End If
            FormPrefix = String.Format("{0} - {1} ({2:0000}) - {3}", FormPrefix, Common.CurrentCustomer.CustomerName, Common.CurrentCustomer.CustomerNo, DatabaseName)
        End If

        Me.Text = FormPrefix
    End Sub

#End Region


#Region "Current User Code"
    Private Delegate Sub dListCurrentUsers(ByVal CurrentUserList As List(Of dtoCurrentUserInfo))

#End Region

End Class
