' Handles the menu bar buttons of the database manager by switching on the button's command
' string. Opening or picking a database validates the selected connection when a live connection
' exists and then starts the console. Cancelling reopens the current customer's local database
' before closing. The registration buttons step DisplayMode through a fixed page order, and
' creating a registration adds a new connection and returns to database selection. DisplayMode,
' Cancelled, SelectedDataConnection and ProxyHelper.CustomerNo are the state these branches share.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Command Methods"

    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it or see a result, so each branch
    ''' reports failure itself through DisplayErrorMessage.
    ''' </summary>
    Private Async Sub MenuBarButtonCommandExecute(Param As String)

        ' Named commands are matched first, and any other string falls to Case Else, where it is
        ' tried as a customer number.
        Select Case Param

            Case "CloseSupportOptions"

                '++ Close SupportView ViewModel.
                CloseAction.Invoke()

            Case "Open"

                ' Validation runs only when a live connection exists; without one, the console is
                ' started straight away.
                If BaseProxy.LiveConnection Then

                    Dim reply As ServerReplyContext = Await Me.ValidateDataConnection

                    If Not reply.Success Then
                        DisplayErrorMessage("Open Connection", reply.ErrorContext)
                        ' Exit Select skips the console start and leaves Cancelled as it was.
                        Exit Select
                    End If

                    Me.Cancelled = False

                End If

                '++ Start Console.

                Dim reply2 As ServerReplyContext = Await EnsembleViewModel.ConsoleViewModel.InitialiseConsoleViewModel

                ' A failed console start is reported and Cancelled is cleared, but the view stays
                ' open.
                If Not reply2.Success Then
                    DisplayErrorMessage("Start Console", reply2.ErrorContext)
                    Me.Cancelled = False
                End If

            Case "New"

                '++ Select Database.
                Me.DisplayMode = DisplayModeEnum.RegisterOptionDatabase

            Case "Cancel"

                '++ Close DatabaseCongfig. 

                If ProxyHelper.CustomerNo > 0 Then

                    Dim path As String = Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                    ' The local database is opened from the application data folder for the
                    ' customer already selected, so cancelling returns to that database.
                    Dim localReply As ServerReplyContext = LocalDatabase.OpenLocalDatabase(ProxyHelper.CustomerNo, False, path)
                    Dim reply3 As ServerReplyContext = localReply
                    ' The console is started only if the local open succeeded; otherwise reply3
                    ' keeps the open's failure, so the single check below covers both steps.
                    If localReply.Success Then reply3 = Await EnsembleViewModel.ConsoleViewModel.InitialiseConsoleViewModel

                    If Not reply3.Success Then
                        ' A failed open or console start resets CustomerNo to 0, which marks
                        ' that no database is selected.
                        ProxyHelper.CustomerNo = 0
                        EnsembleViewModel.ConsoleViewModel.ShowMenuItems = True ' Show menu.
                    End If

                End If

                Me.Cancelled = True ' Need to call this jsut before the closeAction.Invoke() command is called. This is to tell the Databaseconnection window whether to restart Ensemble. If there is no database selected, then it does not restart.
                CancelAction.Invoke()

            Case "RegisterCancel"

                ' A positive CustomerNo means a database is already in use, so the console returns
                ' home; with none selected, there is nothing to return to and the whole view
                ' closes.
                If ProxyHelper.CustomerNo > 0 Then

                    EnsembleViewModel.ConsoleViewModel.DisplayMode = ConsoleViewModel.DisplayModeEnum.Home

                Else

                    '++ Close Ensembleview.
                    EnsembleViewModel.CloseAction.Invoke()

                End If

            Case "RegisterIndividual"

                ' This branch and the organisation branch differ only in the Individual flag,
                ' which is set before InitialiseRegistration runs.
                Me.Individual = True
                InitialiseRegistration()
                Me.DisplayMode = DisplayModeEnum.RegisterContact

            Case "RegisterOrganisation"

                Me.Individual = False
                Me.InitialiseRegistration()
                Me.DisplayMode = DisplayModeEnum.RegisterContact

            Case "RegisterBack"

                ' Back moves one page earlier in the order OptionDatabase, Contact, Parameters,
                ' Schools, Import, Finish; any other mode has no case and is left unchanged.
                Select Case Me.DisplayMode

                    Case DisplayModeEnum.RegisterContact
                        Me.DisplayMode = DisplayModeEnum.RegisterOptionDatabase

                    Case DisplayModeEnum.RegisterParameters
                        Me.DisplayMode = DisplayModeEnum.RegisterContact

                    Case DisplayModeEnum.RegisterSchools
                        Me.DisplayMode = DisplayModeEnum.RegisterParameters

                    Case DisplayModeEnum.RegisterImport
                        Me.DisplayMode = DisplayModeEnum.RegisterSchools

                    Case DisplayModeEnum.RegisterFinish
                        Me.DisplayMode = DisplayModeEnum.RegisterImport

                End Select

            Case "RegisterNext"

                ' Next follows the same order forwards; RegisterFinish has no case, so Next does
                ' nothing on the last page.
                Select Case Me.DisplayMode

                    Case DisplayModeEnum.RegisterOptionDatabase
                        Me.DisplayMode = DisplayModeEnum.RegisterContact

                    Case DisplayModeEnum.RegisterContact
                        Me.DisplayMode = DisplayModeEnum.RegisterParameters

                    Case DisplayModeEnum.RegisterParameters
                        Me.DisplayMode = DisplayModeEnum.RegisterSchools

                    Case DisplayModeEnum.RegisterSchools
                        Me.DisplayMode = DisplayModeEnum.RegisterImport

                    Case DisplayModeEnum.RegisterImport
                        Me.DisplayMode = DisplayModeEnum.RegisterFinish

                End Select

            Case "RegisterCreate"

                '++ Create a CustomerAssociation.

                Dim customerAssociationProxy As New CustomerAssociationProxy

                Dim ca As New CustomerAssociationModel

                ' Each registration gets a fresh association GUID, while the other two identifiers
                ' are the same parsed values every time.
                ca.CustomerAssociation = Guid.NewGuid
                ca.CustomerID = Guid.Parse("CF180CCA-4CAD-4B12-A670-EE04786A9C0F")
                ca.ZendevioID = Guid.Parse("75ee0f88-4e1b-44fe-9627-6ff8cd430789")

                Dim reply As ServerReplyContext = Await customerAssociationProxy.UpdateCustomerAssociationAsync(ca, True)

                ' On failure, Exit Sub leaves DisplayMode unchanged and adds no connection.
                If Not reply.Success Then
                    DisplayErrorMessage("Create Database", reply.ErrorContext)
                    Exit Sub
                End If

                '++ Select Database.
                Me.SelectedDataConnection = New DataConnection With {.CustomerNo = 120001, .ConnectionName = Me.Register_ConfigurationViewModel.BusinessName & " (" & 120001 & ")"}
                ' The new connection is added to the list and selected before the view switches to
                ' SelectDatabase, so it is already chosen there.
                Me.DatabaseConnections.Add(Me.SelectedDataConnection)
                Me.DisplayMode = DisplayModeEnum.SelectDatabase

            Case "TeacherImport"

                '++ Export file.
                If Me.SaveTemplateFile("TeacherTemplate.xlsx") Then
                    ' The status text is set only when SaveTemplateFile reports success, so a
                    ' failed save leaves the earlier text in place.
                    Me.TeacherTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                End If

            Case "PupilImport"

                '++ Export file.
                If Me.SaveTemplateFile("PupilTemplate.xlsx") Then
                    Me.PupilTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                End If

            Case Else

                '++ Database button clicked.
                Dim cn As Integer = 0
                ' For example, "120001" parses and is looked up, while an unknown word such as
                ' "Help" fails to parse and the click does nothing.
                If Integer.TryParse(Param, cn) Then

                    ' Only FavoriteDatabaseConnections is searched. If no favourite matches,
                    ' FirstOrDefault yields Nothing and SelectedDataConnection is cleared.
                    Dim selectedDatabase As DataConnection = Me.FavoriteDatabaseConnections.Where(Function(x) x.CustomerNo = CDbl(Param)).FirstOrDefault
                    Me.SelectedDataConnection = selectedDatabase

                    ' From here on, the validate-then-start-console sequence repeats the "Open"
                    ' branch.
                    If BaseProxy.LiveConnection Then

                        Dim reply2 As ServerReplyContext = Await Me.ValidateDataConnection

                        If Not reply2.Success Then
                            DisplayErrorMessage("Open Connection", reply2.ErrorContext)
                            Exit Select
                        End If

                        Me.Cancelled = False

                    End If

                    '++ Start Console.
                    Dim reply As ServerReplyContext = Await EnsembleViewModel.ConsoleViewModel.InitialiseConsoleViewModel

                    If Not reply.Success Then
                        DisplayErrorMessage("Start Console", reply.ErrorContext)
                        Me.Cancelled = False
                    End If

                End If

        End Select

    End Sub

#End Region

End Class
