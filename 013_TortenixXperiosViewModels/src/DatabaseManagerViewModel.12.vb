' Handles signing in and out through the Zendevio authentication service and opening or cancelling
' a database choice. SignInAsync builds a contact view model from the returned claims and stores
' it on XperiosViewModel. It can swap in an emulated user's model, then refreshes the console's
' current user and marks it logged in; SignOutAsync clears those steps. OpenDatabaseAsync closes
' any open customer first, validates the connection and initialises the console before CloseAction
' fires. CancelDatabaseAsync reopens the previous local customer database and fires CancelAction,
' and the Cancelled flag records which way the picker was left.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports SkiaSharp
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports VelneNor.SDK
Imports VelneNor.SDKCore
Imports Tortenix.Xperios.DataProxy.ProxyHelper
Imports System.Net.Http

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup


    Public Async Function SignInAsync() As Task(Of ServerReplyContext)
        Dim zendevioContact = New ZendevioContactViewModel With {.ZendevioContactModel = New ZendevioContactModel With {.ObjectState = DataEnums.ObjectStateEnum.NoChange}}
        zendevioContact.ComplexViewModel = False
        ' role starts at the enum's default value and gains flags only from matching claim text;
        ' if neither word matches, it stays at that default.
        Dim role As ZendevioContactModel.ZendevioRoleEnum
        Dim result = Await Bootstrapper.ZendevioAuthentication.SignInAsync(Nothing)
        If result.Success Then

            Dim claims = Bootstrapper.ZendevioAuthentication.ZendevioClaim

            ' The match is a case-insensitive substring test, so a role string such as
            ' "Administrator, Translator" sets both flags through the Or below.
            If claims.ZendevioRole.ToLower.Contains("administrator") Then
                role = ZendevioContactModel.ZendevioRoleEnum.Administrator
            End If
            If claims.ZendevioRole.ToLower.Contains("translator") Then
                role = role Or ZendevioContactModel.ZendevioRoleEnum.Translator
            End If
            zendevioContact.ZendevioID = claims.ZendevioID.Value
            zendevioContact.Email = claims.Email
            zendevioContact.ZendevioRole = role
            zendevioContact.GivenName = claims.FirstName
            zendevioContact.Surname = claims.Surname
            XperiosViewModel.ZendevioContactViewModel = zendevioContact

            ' ShowSupportAction runs only when the Administrator flag is set, no-admin mode is off
            ' and the bootstrapper is in test mode.
            If (role And ZendevioContactModel.ZendevioRoleEnum.Administrator) AndAlso Not InNoAdminMode Then
                If Bootstrapper.InTestMode Then ShowSupportAction.Invoke()
            End If
            ' The contact keeps its claim values, but its ItemModelBase is replaced by the first
            ' contact found for EmulateUser. A failed lookup returns before the console is
            ' refreshed or marked logged in. An empty list only shows a message and keeps the real
            ' login.
            If EmulateUser <> "" Then
                Using adManagerZendevioProxy = New ZendevioADMgrProxy
                    Dim result2 = Await adManagerZendevioProxy.GetZendevioContactModelBySignInAsync(EmulateUser)

                    If Not result2.Success Then
                        DisplayErrorMessage("Get Emulate User", result2.ErrorContext, True, Nothing)
                        Return result2.ToServerReplyContext
                    Else
                        If result2.ModelList.Count = 0 Then
                            DisplayMessage("Get Emulate User", "Emulate user signin not found, reverting to your login")
                        Else
                            Dim emulateContact = result2.ModelList(0)
                            zendevioContact.ItemModelBase = emulateContact
                        End If
                    End If
                End Using
            End If
            XperiosViewModel.ConsoleViewModel.RefreshCurrentUser()
            XperiosViewModel.ConsoleViewModel.LoggedIn = True
        Else
            ' A user cancel is recognised by this exact message text and returns the failure
            ' without a message. Other errors append each inner error on its own line, so outer
            ' "A" with inner "B" shows "A" then "B".
            If Not result.ErrorContext.Message = "User canceled authentication. " Then
                Dim message = result.ErrorContext.Message
                Dim inError = result.ErrorContext.InnerErrorContext
                While inError IsNot Nothing
                    message &= vbCrLf & inError.Message
                    inError = inError.InnerErrorContext
                End While
                DisplayErrorMessage("Zendevio Sign In", message, True)
            End If
            Return result.ToServerReplyContext
        End If
        ' A successful sign-in returns a new ServerReplyContext, not the authentication result.
        Return New ServerReplyContext
    End Function

    Public Async Function SignOutAsync() As Task(Of ServerReplyContext)
        Dim result = Await Bootstrapper.ZendevioAuthentication.SignOutAsync
        If result.Success Then
            XperiosViewModel.ZendevioContactViewModel = Nothing
            XperiosViewModel.ConsoleViewModel.LoggedIn = False
            ' Clearing EmulateUser means the next sign-in uses the real account unless it is set
            ' again.
            EmulateUser = ""
        Else
            DisplayErrorMessage("Zendevio Sign Out", result.ErrorContext, True, Nothing)
        End If
        Return result
    End Function
    Private Async Function OpenDatabaseAsync() As Task
        ' CloseDatabaseAsync runs only when a customer is open; if it returns False, nothing
        ' happens and the picker stays open.
        If XperiosViewModel.CurrentCustomerModel Is Nothing OrElse Await CloseDatabaseAsync() Then
            Dim result = Await ValidateDataConnectionAsync()
            If Not result.Success Then
                DisplayErrorMessage("Open Connection", result.ErrorContext, True, Nothing)
            Else
                Cancelled = False

                result = Await XperiosViewModel.ConsoleViewModel.InitialiseConsoleViewModelAsync
                If Not result.Success Then
                    DisplayErrorMessage("Start Console", result.ErrorContext, True, Nothing)
                    Cancelled = False
                End If
                ' The database is open: the picker that showed this view model closes (winSplash's GetConnection).
                CloseAction?.Invoke()
            End If
        End If
    End Function
    Private Async Function CancelDatabaseAsync() As Task
        ' A CustomerNo above zero is reopened so cancelling returns to it. If the reopen fails,
        ' the method returns before Cancelled and CancelAction. If console initialisation fails,
        ' CustomerNo is reset and the menu items are shown.
        If ProxyHelper.CustomerNo > 0 Then

            Dim result = Await LocalDatabase.OpenLocalDatabase(ProxyHelper.CustomerNo, False, Nothing)

            If Not result.Success Then
                DisplayErrorMessage("Cancel Open", result.ErrorContext, True, Nothing)
                Return
            Else
                result = Await XperiosViewModel.ConsoleViewModel.InitialiseConsoleViewModelAsync
                If Not result.Success Then
                    ProxyHelper.CustomerNo = 0
                    XperiosViewModel.ConsoleViewModel.ShowMenuItems = True
                End If
            End If
        End If
        Cancelled = True
        CancelAction.Invoke()
    End Function
    Public Async Function LoadUserAccountListModelAsync() As Task(Of ServerReplyContext)
        ' When the collection is Nothing, nothing loads and an empty ServerReplyContext is
        ' returned. Otherwise it is rebuilt for the current user, the list property is raised, and
        ' the first entry is selected, or Nothing if the list is empty.
        If UserAccountViewModelCollection IsNot Nothing Then
            UserAccountViewModelCollection = New UserAccountViewModelCollection(Nothing, Nothing, True)

            Dim result = Await UserAccountViewModelCollection.GetItemsByUserIDAsync(XperiosViewModel.CurrentUserModel.UserID, False)

            If Not result.Success Then
                DisplayErrorMessage("Load User Accounts", result.ErrorContext, True, Nothing)
            End If

            RaisePropertyChanged("UserAccountViewModelList")
            SelectedUserAccount = UserAccountViewModelList.FirstOrDefault
            Return result.ToServerReplyContext
        End If
        Return New ServerReplyContext
    End Function

End Class
