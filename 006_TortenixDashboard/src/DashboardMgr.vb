' Drives application startup from the splash screen to the main console window and then shuts the
' session down. The entry method migrates old config files, deletes obsolete assemblies, reports
' the product version through the splash delegate, applies command-line switches and, under a
' debugger, lets the developer choose which product to run as. It then loads connection settings,
' registers a handler for unhandled UI-thread exceptions, and loops until the update connection
' reports the servers reachable or the user cancels the credentials form. Finally it opens the
' database, runs the console's message loop and closes any forms left open. The update instance
' created here is shared with the exception handler, which uses it to raise a support ticket with
' a screenshot.
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.DataProxy
Imports Tortenix.Core.DataEnums
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Drawing.Imaging

Public Class DashboardMgr

#Region "Public Interface"

    ''' <summary>
    ''' Returns False only when the user cancels the credentials form while the connection is down.
    ''' It returns True otherwise, even when the database fails to open, in which case the console
    ''' is never run. Both delegates are called through DynamicInvoke with a single String, so each
    ''' must accept exactly one String parameter.
    ''' </summary>
    Public Function TortenixDashBoardStart(Params() As String, SoftwareUpdated As Boolean, winSplashStatusUpdate As [Delegate], winSplashSetLoadingText As [Delegate]) As Boolean

        'Remove any old dll's
        RenameOldConfigFile()
        ' Runs after the config migration; both steps only touch files under the startup folder.
        TidyUpPreviousVersions()

        ' The version shown comes from the running assembly's file version info, not from any
        ' setting.
        winSplashStatusUpdate.DynamicInvoke("Version " & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion)

        'Debug Params
        For Each P As String In Params
            Try
                ' Matching is case-insensitive, so "LOCAL" and "Local" both work; unknown
                ' parameters fall through the Select without any effect.
                Select Case P.ToLower
                    Case "local"
                        ConnectorSharedData.UseLocalWebServer = True
                    Case "test"
                        ' "test" switches both the release level and the data manager instance, so
                        ' the two always point at the test environment together.
                        ConnectorSharedData.ReleaseLevel = "T"
                        ProxyHelper.DataMgrInstance = Tortenix.Xperios.Core.DataEnums.DataMgrInstanceEnum.Test
                End Select
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage("Invalid Startup Parameter " & P, "Check Parameters")
            End Try
        Next

        'Debug Settings
        ServicePointManager.DefaultConnectionLimit = 20

        ' The run-mode picker only appears when a debugger is attached, so released builds always
        ' keep the product settings they already have.
        If Debugger.IsAttached Then
            Dim Values As New List(Of String)
            Values.Add("(As License)")
            Values.Add("EnsembleEnterprise")
            Values.Add("EnsembleLite")
            Values.Add("Quorum")
            Values.Add("Aquiant")

            Dim win As New winSetRunMode
            win.Display(Values)

            Select Case win.SelectedModuleName
                Case "(As License)"
                    ' Clearing Product and setting RunAsLicensedProduct means the product is
                    ' decided by the license rather than forced here.
                    Common.Product = Nothing
                    Common.RunAsLicensedProduct = True
                Case "EnsembleEnterprise"
                    Common.RunAsLicensedProduct = False
                    Common.Product = New TortenixEnsembleEnterprise
                Case "EnsembleLite"
                    Common.RunAsLicensedProduct = False
                    Common.Product = New TortenixEnsembleLite
                Case "Quorum"
                    Common.RunAsLicensedProduct = False
                    Common.Product = New TortenixQuorum
                Case "Aquiant"
                    Common.RunAsLicensedProduct = False
                    Common.Product = New TortenixAquiant
                ' Any other selection leaves Common.Product and Common.RunAsLicensedProduct
                ' unchanged.
                Case Else
            End Select

            If win.UseWindowLogin Then DebugUserName = win.WindowsLoginName
        End If

        'Load Plugins
        Common.PluginDefinition = New PluginDefinition

        ' Settings are loaded first and the proxy refreshed after, both before the connection
        ' check below.
        ConnectionSettingsManager.GetSettings()
        CoreFunctions.RefreshProxy()

        'Wire Up handler
        AddHandler Application.ThreadException, AddressOf LogUnhandledException

        'Check Internet Connection
        winSplashSetLoadingText.DynamicInvoke("Verifying Connection")
        Dim IsConnected As Boolean = False
        ' Stored outside this method because LogUnhandledException later uses the same instance to
        ' create support tickets.
        TortenixUpdateInstance = New TortenixUpdate
        ' The loop below depends on this call updating IsConnected through its argument.
        TortenixUpdateInstance.GetConnectionState(IsConnected)

        ' Each failed check shows the help message, then the credentials form, then checks again;
        ' only a Cancel on that form ends the loop without a connection.
        Do While IsConnected = False
            Dim Message As New StringBuilder
            Message.AppendLine("There was a problem connecting to the Tortenix Cloud Servers. These are:")
            Message.AppendLine("https://service-one.example")
            Message.AppendLine("and")
            Message.AppendLine("https://service-two.example")
            Message.AppendLine("")
            Message.AppendLine("This maybe due to your Firewall Settings or your Proxy Server Setting which you should check with your own IT Support")
            Message.AppendLine("")
            Message.AppendLine("Your Firewall needs to allow access to the following IP Addresses:")
            Message.AppendLine("203.0.113.10,203.0.113.11,203.0.113.12,203.0.113.13,203.0.113.14,")
            Message.AppendLine("203.0.113.15,203.0.113.16")
            Message.AppendLine("")
            Message.AppendLine("We suggest you click on the Copy button then paste into an email and send this to your IT support")
            Message.AppendLine("")
            Message.Append("After clicking OK the Proxy settings form will be displayed, please check that these are also correct with your IT Support")
            CoreFunctions.ShowErrorMessage(Message.ToString, "Check Connection Settings")
            ' The form is created and disposed on every pass, so each retry starts with a fresh
            ' dialog.
            Using Win As New frmCredentials
                If Win.ShowDialog = DialogResult.Cancel Then
                    ' The update instance is closed before the early return because the normal
                    ' close at the end of the method is skipped.
                    TortenixUpdateInstance.Close()
                    Return False
                End If
            End Using
            TortenixUpdateInstance.GetConnectionState(IsConnected)
        Loop

        'Start Form
        winSplashSetLoadingText.DynamicInvoke("Opening Console")
        ' The console is created before the database step because OpenDatabase and
        ' CompleteInitialisation are its own methods.
        Dim Console As New frmConsole

        'Load all other data
        winSplashSetLoadingText.DynamicInvoke("Opening Database")
        ' When opening fails, the console is never shown; control drops to closing the update
        ' instance and returning True.
        If Console.OpenDatabase() Then
            winSplashSetLoadingText.DynamicInvoke("Loading Settings")
            Console.CompleteInitialisation()

            'Close the Splash Screen
            winSplashStatusUpdate.DynamicInvoke("Close")

            'Start the Application
            Try
                ' Blocks until the console closes; the whole interactive session runs inside this
                ' call.
                Application.Run(Console)
            Catch ex As Exception
                ' An exception escaping the message loop is reported with ApplicationWillClose set
                ' to True, unlike the ThreadException path.
                LogUnhandledException(ex, True)
            Finally
                ' Sends "Close" again on every exit path, so the splash is closed even if the run
                ' failed.
                If winSplashStatusUpdate IsNot Nothing Then winSplashStatusUpdate.DynamicInvoke("Close")
                ' Closes whatever forms are still listed after the console's message loop has
                ' ended.
                For Each Win As Form In Common.OpenForms
                    Win.Close()
                Next
            End Try
        End If

        TortenixUpdateInstance.Close()
        Return True
    End Function

#End Region

#Region "Private Functions Official"

    'Certificate validation callback
    Private Function SetIgnoreServerCertificates(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Object
        ' Accepts a server certificate only when there are no SSL policy errors; a name mismatch
        ' or an untrusted chain yields False.
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    Private Sub TidyUpPreviousVersions()
        ' Names are kept in lower case so they can be compared with each file name lowered below.
        Dim Files As New List(Of String)
        Files.Add("tortenix.exams.dll")
        Files.Add("tortenix.exams.data.dll")
        Files.Add("tortenix.data.dll")
        Files.Add("tortenix.externalsync.dll")
        Files.Add("tortenix.externalsync.data.dll")
        Files.Add("tortenix.finance.dll")
        Files.Add("tortenix.finance.data.dll")
        Files.Add("tortenix.groups.dll")
        Files.Add("tortenix.groups.data.dll")
        Files.Add("tortenix.instruments.dll")
        Files.Add("tortenix.instruments.data.dll")
        Files.Add("tortenix.teacherpay.dll")
        Files.Add("tortenix.teacherpay.data.dll")
        Files.Add("tortenix.tuition.dll")
        Files.Add("tortenix.tuition.data.dll")
        Files.Add("tortenix.agent.dll")
        Files.Add("tortenix.analysis.dll")
        Files.Add("tortenix.help.dll")
        ' ToLower is needed because List.Contains compares strings case-sensitively.
        Files.Add("Infragistics2.Win.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Documents.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Excel.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Shared.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.Misc.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinCalcManager.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinChart.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinDock.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinEditors.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinExplorerBar.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinGauge.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinGrid.ExcelExport.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinGrid.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinListView.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinPrintPreviewDialog.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinSchedule.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinSpellChecker.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinStatusBar.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinTabControl.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinToolbars.v8.1.dll".ToLower)
        Files.Add("Infragistics2.Win.UltraWinTree.v8.1.dll".ToLower)

        Files.Add("Tortenix.EnsembleEnterprise.dll".ToLower)
        Files.Add("Tortenix.EnsembleLite.dll".ToLower)
        Files.Add("Tortenix.Base.dll".ToLower)
        Files.Add("Tortenix.Education.dll".ToLower)
        Files.Add("Tortenix.Education.DataObject.dll".ToLower)
        Files.Add("Tortenix.Education.DataProxy.dll".ToLower)
        Files.Add("Tortenix.Education.DataAccess.dll".ToLower)
        Files.Add("Tortenix.SQLAccess.dll".ToLower)
        Files.Add("Tortenix.SQLProxy.dll".ToLower)
        Files.Add("Tortenix.IFinanceSyncService.dll".ToLower)
        Files.Add("Tortenix.DataAccess.dll".ToLower)


        Dim Dir As New DirectoryInfo(Application.StartupPath)
        ' A startup-folder file is deleted if its lowered name is in the list, or if its name
        ' contains "v15.2" (this second check is case-sensitive). A failed delete, for example on
        ' a locked file, is ignored and the loop continues.
        For Each F As FileInfo In Dir.GetFiles
            If F.Exists Then
                If Files.Contains(F.Name.ToLower) OrElse F.Name.Contains("v15.2") Then
                    Try
                        F.Delete()
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next

        ' Only the list applies in the updates folder; files matching "v15.2" are kept there.
        Dir = New DirectoryInfo(Path.Combine(Application.StartupPath, "updates"))
        If Dir.Exists Then
            For Each F As FileInfo In Dir.GetFiles
                If F.Exists Then
                    If Files.Contains(F.Name.ToLower) Then
                        Try
                            F.Delete()
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Next
        End If

        'Delete unwanted Directories
        Try
            ' Deletes the help folder with all its contents; any failure is ignored.
            Dir = New DirectoryInfo(Path.Combine(Application.StartupPath, "help"))
            If Dir.Exists Then Dir.Delete(True)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs two independent passes, one for the test config and one for the normal config, each in
    ''' its own Try so a failure in the first doesn't stop the second. When both edition files
    ''' exist, the Enterprise file wins and the Lite file stays where it is. Any existing target
    ''' file is deleted first, because File.Move throws when the destination already exists.
    ''' </summary>
    Private Sub RenameOldConfigFile()
        Try
            Dim PaEE As String = Application.StartupPath & "\Tortenix.EnsembleEnterprise.Test.config"
            Dim PaEL As String = Application.StartupPath & "\Tortenix.EnsembleLite.Test.config"
            Dim Pa As String = Application.StartupPath & "\Tortenix.Test.config"
            If IO.File.Exists(PaEE) Then
                If IO.File.Exists(Pa) Then IO.File.Delete(Pa)
                IO.File.Move(PaEE, Pa)
            ElseIf IO.File.Exists(PaEL) Then
                If IO.File.Exists(Pa) Then IO.File.Delete(Pa)
                IO.File.Move(PaEL, Pa)
            End If
        Catch ex As Exception
            MsgBox("There was a problem when migrating the configuration file - you may need to reenter you connection details.")
        End Try
        Try
            Dim PaEE As String = Application.StartupPath & "\Tortenix.EnsembleEnterprise.config"
            Dim PaEL As String = Application.StartupPath & "\Tortenix.EnsembleLite.config"
            Dim Pa As String = Application.StartupPath & "\Tortenix.config"
            If IO.File.Exists(PaEE) Then
                If IO.File.Exists(Pa) Then IO.File.Delete(Pa)
                IO.File.Move(PaEE, Pa)
            ElseIf IO.File.Exists(PaEL) Then
                If IO.File.Exists(Pa) Then IO.File.Delete(Pa)
                IO.File.Move(PaEL, Pa)
            End If
        Catch ex As Exception
            MsgBox("There was a problem when migrating the configuration file - you may need to reenter you connection details.")
        End Try

    End Sub

    ''' <summary>
    ''' Logs the exception, with the user ID when someone is logged in, then takes a screenshot,
    ''' warns the user and opens the ticket dialog. The screen is captured before the message box
    ''' appears, so the image shows the application as it was when the error occurred.
    ''' </summary>
    Private Sub LogUnhandledException(ex As Exception, ApplicationWillClose As Boolean)
        'Log error
        ' Developer Tip: If you are stepping through code with a debugger then this code does not run

        If Common.CurrenttblUser Is Nothing Then
            ErrorLog.LogException(Common.ConnectionKey, ex)
        Else
            ErrorLog.LogException(Common.ConnectionKey, ex, Common.CurrenttblUser.UserID)
        End If

        Dim Msg As New StringBuilder
        Msg.AppendLine("The application has encountered an unexpected error.")
        Msg.AppendLine()
        Msg.AppendLine("Our technical staff would like to help with this and stop it happening again, the system will therefore automatically create a support ticket for this issue. Can you add any extra information to this ticket such as the process you were undertaking and any other useful information.")

        Dim bound As Rectangle = Screen.PrimaryScreen.Bounds
        ' Only the primary screen's bounds are used, so other monitors are not in the image.
        Dim bitmap As New Bitmap(bound.Width, bound.Height, PixelFormat.Format32bppPArgb)
        Using g As Graphics = Graphics.FromImage(bitmap)
            g.CopyFromScreen(0, 0, 0, 0, bitmap.Size)
        End Using

        CoreFunctions.ShowErrorMessage(Msg.ToString, "Application Error")
        ' The ticket text leaves space at the top for the user's notes, followed by the full error
        ' text and the stack trace between separator lines.
        TortenixUpdateInstance.DisplayAndCreateTicket("(Please enter your information here)" & vbCrLf & vbCrLf & vbCrLf & "----------------------------------------------------" & vbCrLf & "Error: " & CoreFunctions.GetCompleteErrorText(ex) & vbCrLf & "----------------------------------------------------" & vbCrLf & vbCrLf & "Stack Trace" & vbCrLf & ex.StackTrace & vbCrLf, ApplicationWillClose, bitmap)
    End Sub

    ''' <summary>
    ''' Adapts the Application.ThreadException event to the main handler and passes False, since the
    ''' application keeps running after a UI-thread exception.
    ''' </summary>
    Private Sub LogUnhandledException(sender As Object, e As Threading.ThreadExceptionEventArgs)
        LogUnhandledException(e.Exception, False)
    End Sub


#End Region

End Class
