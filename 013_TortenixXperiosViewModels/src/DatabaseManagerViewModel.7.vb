' Part of the database manager view model that opens and closes a customer database session.
' Opening loads the configuration summary, sets the current customer and resolves the signed-in
' contact to a user record, then applies user rights. Closing saves the current user, checks
' pending note edits, stops background work and clears the shared session models on
' XperiosViewModel. A separate helper finds or creates the language record for a chosen culture
' and stores its ID in LanguageID.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Core.Services
Imports Tortenix.Xperios.Models
Imports System.Linq.Expressions
Imports System.Collections.Generic
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports System.Collections.Concurrent
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models.ModelToModelMapping

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

    Protected Async Function GetCurrentUserAndCustomerDetailsAsync(ServerReplyContext As ServerReplyContext, CustomerServerReplyContext As ServerModelListReplyContext(Of CustomerModel)) As Task(Of ServerReplyContext)

        ' The proxy settings are assigned first, ahead of every proxy call below. The API key is
        ' read from CurrentCustomerModel before it is replaced at the customer step.
        ProxyHelper.CustomerNo = SelectedDataConnection.CustomerNo
        ProxyHelper.DatabaseName = SelectedDataConnection.ConnectionName
        ProxyHelper.CustomerAPIKey = XperiosViewModel.CurrentCustomerModel.APIKey0.ToString.ToUpper

        Using ConfigurationProxy = New ConfigurationProxy
            Dim CurrentConfiguration = Await ConfigurationProxy.SelectSummaryAsync
            If CurrentConfiguration.Success Then
                ' If the summary succeeds with an empty list, FirstOrDefault stores Nothing. A
                ' failed call leaves the previous configuration in place.
                XperiosViewModel.CurrentConfiguration = CurrentConfiguration.ModelList.FirstOrDefault
            End If
        End Using

        'get the customer
        XperiosViewModel.CurrentCustomerModel = CustomerServerReplyContext.ModelList(0)

        ' Reset here so only the administrator branch below can leave this True.
        MenuManager.UserIsAnAdministrator = False

        Using UserProxy = New UserProxy
            Dim Result = Await UserProxy.GetUserModelListByZendevioContactIDAsync(XperiosViewModel.ZendevioContactViewModel.ZendevioID, 1)
            If Result.Success Then
                If Result.ModelList.Count = 0 Then
                    ' A contact with no matching user who holds the administrator role gets a user
                    ' model built in memory. That model's user, contact and single user-right
                    ' group share one fixed GUID, and it carries no other rights.
                    If XperiosViewModel.ZendevioContactViewModel.ZendevioRole_Administrator Then 'Account does not exist but due to administrator rights can login to a database anyway (we hope)
                        XperiosViewModel.CurrentUserModel = New UserModel With {.UserID = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff"), .EmailSignature = "", .Theme = "Black", .Archive = False, .LicenceAllocated = True, .ContactModel = New ContactModel With {.ContactID = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff"), .FirstName = "Tortenix", .LastName = "Support", .Individual = True, .Email = "developers@vendor.example", .WorkEmail = "developers@vendor.example", .ZendevioContactID = XperiosViewModel.ZendevioContactViewModel.ZendevioID, .ObjectState = ObjectStateEnum.Unchanged}, .UserRightModels = New List(Of UserRightModel)}
                        XperiosViewModel.CurrentUserModel.UserRightModels.Add(New UserRightModel With {.UserID = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff"), .UserGroup = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff"), .ObjectState = ObjectStateEnum.Unchanged})
                        MenuManager.UserIsAnAdministrator = True
                    Else
                        ' The error is written onto the caller's context and returned at once, so
                        ' user rights are never applied.
                        ServerReplyContext.SetError("Get User", $"Sorry but the Zendevio A/C for {XperiosViewModel.ZendevioContactViewModel.EmailSignIn} is Not Registered to use this database as a user.  Please contact your administrator", "")

                        Return ServerReplyContext
                    End If
                Else
                    ' Only the first returned user is checked, and it must hold an allocated
                    ' licence.
                    If Not Result.ModelList(0).LicenceAllocated Then
                        ServerReplyContext.SetError("Get User", $"Sorry but you do not currently have an allocated Xperios Licence. Please contact your administrator", "")

                        Return ServerReplyContext
                    Else
                        XperiosViewModel.CurrentUserModel = Result.ModelList(0)

                        Try
                            ' A theme that fails to apply is ignored, so login goes on with
                            ' whatever style is current.
                            DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle(XperiosViewModel.CurrentUserModel.Theme)
                        Catch ex As Exception
                            'ignore but part unused Themes cause exceptions.  Black is currently broken.
                        End Try
                    End If
                End If

                ' The reply from SetUserRightsAsync replaces the incoming context, so the caller
                ' gets the rights result.
                Dim SetUserRightsServerReplyContext = Await SetUserRightsAsync()

                ServerReplyContext = SetUserRightsServerReplyContext
            Else
                ' A failed user lookup is passed back as its own reply context.
                Return Result.ToServerReplyContext
            End If

        End Using

        Return ServerReplyContext
    End Function

    ''' <summary>
    '''  Close the currently displayed database and clear the settings.  Process does not log off of Zendevio
    ''' </summary>
    Public Async Function CloseDatabaseAsync() As Task(Of Boolean)

        If XperiosViewModel.CurrentUserModel IsNot Nothing Then
            Using UserProxy = New UserProxy
                ' Marked Modified so the update call saves the user. A failed save is only
                ' reported, and closing carries on.
                XperiosViewModel.CurrentUserModel.ObjectState = ObjectStateEnum.Modified
                Dim Result = Await UserProxy.UpdateUserModelAsync(XperiosViewModel.CurrentUserModel)
                If Not Result.Success Then
                    BaseViewModel.DisplayErrorMessage("Save User Details", Result.ErrorContext, True, Nothing)
                End If
            End Using
        End If

        'save any edited note records
        If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel IsNot Nothing AndAlso Not Await XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.UpdateRequiredAsync Then
            ' When UpdateRequiredAsync returns False, closing is called off. The information panel
            ' is cleared and False tells the caller the database stays open.
            XperiosViewModel.ConsoleViewModel.ShowInformationPanel = False
            XperiosViewModel.ConsoleViewModel.InformationMessage = ""
            Return False
        End If

        ' The null-conditional skips cancellation when no token source exists.
        LocalDatabase.CancellationTokenSource?.Cancel()

        ' The abort flag is set before polling. The loop re-checks once per second, writing a log
        ' line on each pass, and has no time limit.
        XperiosViewModel.DatabaseManagerViewModel.AbortWorkerProcesses = True
        Bootstrapper.LogFileWriter.WriteLine(DateTime.Now.ToString & " - AbortWorkerProcesses")

        Do While LocalDatabase.SyncInProgress OrElse TasksAreRunning
            Await Task.Delay(1000)

            Bootstrapper.LogFileWriter.WriteLine(DateTime.Now.ToString & " - AbortWorkerProcesses Waiting")
        Loop

        ' Session models are cleared only after sync and worker tasks have stopped.
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        XperiosViewModel.ConsoleViewModel.ShowInformationPanel = True
        XperiosViewModel.ConsoleViewModel.InformationMessage = "Closing Database - Please wait...."

        ' True tells the caller the close went ahead, and the closing message stays on show.
        Return True
    End Function

    Private Async Function RegisterLanguageAsync(SelectedLanguage As Culture.Language) As Task

        Using LanguageProxy = New LanguageProxy
            ' Single quotes are doubled for the filter text, so a native name such as O'zbek
            ' becomes LanguageDsc='O''zbek'. A failed lookup leaves LanguageID unchanged.
            Dim LanguageResult = Await LanguageProxy.LanguageLookupAsync($"LanguageDsc='{SelectedLanguage.LanguageNativeName?.Replace("'", "''")}'")
            If Not LanguageResult.Success Then
                Exit Function
            End If
            If LanguageResult.ModelList.Count > 0 Then
                Me.LanguageID = LanguageResult.ModelList(0).ID
            Else
                ' The new ID is assigned before the save, so LanguageID holds it whatever the
                ' update returns.
                Me.LanguageID = Guid.NewGuid
                Dim NewLanguageModel = New LanguageModel With {.Language = Me.LanguageID, .LanguageDsc = SelectedLanguage.LanguageNativeName, .LanguageCode = SelectedLanguage.Language2Code}
                Dim Result = Await LanguageProxy.UpdateLanguageModelAsync(NewLanguageModel)
            End If
        End Using

    End Function

End Class
