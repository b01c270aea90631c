' Holds the database manager's table-validation step and the bindings behind its
' account-management toolbar. ValidateTable finds a table's proxy through ProxyHelper, sets which
' database it uses, and calls its validate method by reflection, sending any failure to the
' console's notifications. The other members feed the view: localized tooltips, visibility flags
' and a sorted account list. The flags depend on the selected account's type and expiry and on the
' console's login state. Setting SelectedUserAccount raises change notifications for those flags
' so that bindings read them again.
Imports System.ComponentModel
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

    Private _UserAccountViewModelCollection As UserAccountViewModelCollection

#Region "Local Table Sync Protocol"
    ''' <summary>
    ''' On success the proxy's own reply is returned. A missing proxy gives a reply carrying an
    ''' error. Every other failure posts an error notification and returns Nothing, so callers must
    ''' check for Nothing as well as for Success.
    ''' </summary>
    Private Function ValidateTable(TableName As String, UseMasterDatabase As Boolean) As ServerObjectReplyContext(Of Boolean)
        Dim SyncReply = New ServerObjectReplyContext(Of Boolean)
        Try
            Dim SyncProxyClass As Object = ProxyHelper.GetProxyInstance(TableName)
            If SyncProxyClass Is Nothing Then
                SyncReply.SetError("Validate Table", "Syncing Local table " & TableName & " Proxy Class not found", "")
                Return SyncReply
            End If
            ' The cast throws if the proxy does not derive from TortenixBaseProxy, and the outer
            ' Catch reports that. The database choice must be set on this instance before Validate
            ' is invoked on it.
            CType(SyncProxyClass, TortenixBaseProxy).UseMasterDatabase = UseMasterDatabase
            ' Both method lookups happen before anything is invoked, so a proxy lacking either
            ' method is rejected without being validated.
            Dim ValidateMethodInfo As MethodInfo = ProxyHelper.GetProxyGetValidateMethod(TableName)
            If ValidateMethodInfo Is Nothing Then
                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, "Syncing Local table " & TableName & " Validate method not found", "", Nothing)
                Return Nothing
            End If
            ' The update-list method is looked up only to confirm that it exists; this method
            ' never invokes it.
            Dim UpdateMethodInfo As MethodInfo = ProxyHelper.GetProxyUpdateListToSyncMethod(TableName)
            If UpdateMethodInfo Is Nothing Then
                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, "Syncing Local table " & TableName & " Update method not found", "", Nothing)
                Return Nothing
            End If
            ' This inner Try handles exceptions from the invoked method itself. MethodInfo.Invoke
            ' wraps those in a TargetInvocationException, so ex.Message is the wrapper's message.
            Try
                ' Validate is called with no arguments. If it returns another type, the CType
                ' throws; if it returns Nothing, reading Success throws. The Catch below handles
                ' both cases.
                Dim ReturnObject = CType(ValidateMethodInfo.Invoke(SyncProxyClass, Nothing), ServerObjectReplyContext(Of Boolean))
                If ReturnObject.Success Then
                    Return ReturnObject
                Else
                    XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, "Syncing Local table " & TableName & " " & ReturnObject.ErrorContext.Message, "", Nothing)
                    Return Nothing
                End If
            Catch ex As Exception
                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, "Syncing Local table " & TableName & " " & ex.Message, "", Nothing)
                Return Nothing
            End Try
        Catch ex As Exception
            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, "Syncing Local table " & TableName & " " & ex.Message, "", Nothing)
            Return Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Minutes appear only above 60 seconds. For example, 75.25 s gives CLng 75, 75 \ 60 = 1, and
    ''' 75.25 - 60 = 15.25, so the result is "1 mins 15.25 secs". Math.Floor truncates the seconds
    ''' before CLng converts them, and CStr uses the current culture's decimal separator.
    ''' </summary>
    Private Function FormatTimeSpan(SW As Stopwatch) As String
        Dim TotalSeconds = SW.Elapsed.TotalSeconds
        Dim Secs = CStr(TotalSeconds - ((CLng(Math.Floor(TotalSeconds)) \ 60) * 60)) & " secs"
        If TotalSeconds > 60 Then
            Secs = CLng(Math.Floor(TotalSeconds)) \ 60 & " mins " & Secs
        End If
        Return Secs
    End Function

    Public ReadOnly Property AddAccount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AddAccount_ToolTip", "Add Account")
        End Get
    End Property

    Public ReadOnly Property AddAccount_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Login_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Login_ToolTip", "Login")
        End Get
    End Property

    Public ReadOnly Property Login_Visible As Boolean
        Get
            ' For a selected account this is always the exact opposite of Logout_Visible. A
            ' Zendevio account shows Login while the console is logged out. Any other type shows
            ' Login when Expires is Nothing or already past; for example, an expiry one hour ago
            ' shows Login and hides Logout.
            Return SelectedUserAccount IsNot Nothing AndAlso
                ((SelectedUserAccount.AccountType = UserAccountModel.AccountTypeEnum.Zendevio AndAlso
                  Not XperiosViewModel.ConsoleViewModel.LoggedIn) OrElse
                 (SelectedUserAccount.AccountType <> UserAccountModel.AccountTypeEnum.Zendevio AndAlso
                  (SelectedUserAccount.Expires Is Nothing OrElse SelectedUserAccount.Expires <= DateTime.Now)))
        End Get
    End Property

    Public ReadOnly Property Refresh_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Refresh_ToolTip", "Refresh Account")
        End Get
    End Property

    Public ReadOnly Property Refresh_Visible As Boolean
        Get
            ' Refresh shows for any non-Zendevio account that has an expiry, whether that expiry
            ' is past or future.
            Return SelectedUserAccount IsNot Nothing AndAlso
                SelectedUserAccount.AccountType <> UserAccountModel.AccountTypeEnum.Zendevio AndAlso
                SelectedUserAccount.Expires IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Logout_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Logout_ToolTip", "Logout")
        End Get
    End Property

    Public ReadOnly Property Logout_Visible As Boolean
        Get
            Return SelectedUserAccount IsNot Nothing AndAlso
                ((SelectedUserAccount.AccountType = UserAccountModel.AccountTypeEnum.Zendevio AndAlso
                  XperiosViewModel.ConsoleViewModel.LoggedIn) OrElse
                 (SelectedUserAccount.AccountType <> UserAccountModel.AccountTypeEnum.Zendevio AndAlso
                  SelectedUserAccount.Expires IsNot Nothing AndAlso SelectedUserAccount.Expires > DateTime.Now))
        End Get
    End Property

    Public ReadOnly Property RemoveAccount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RemoveAccount_ToolTip", "Remove Account")
        End Get
    End Property

    Public ReadOnly Property RemoveAccount_Visible As Boolean
        Get
            ' Zendevio accounts never offer removal. With nothing selected, this and every other
            ' selection-based flag is False.
            Return SelectedUserAccount IsNot Nothing AndAlso
                SelectedUserAccount.AccountType <> UserAccountModel.AccountTypeEnum.Zendevio
        End Get
    End Property

    Public ReadOnly Property CloseManageAccounts_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("CloseManageAccounts_ToolTip", "Close Manage Connected Accounts")
        End Get
    End Property

    Public ReadOnly Property UserAccountViewModelList As IEnumerable(Of UserAccountViewModel)
        Get
            ' Sorting uses the enum's name text, not its numeric value. OrderBy is stable, so
            ' accounts of the same type keep the collection's order. A missing collection yields
            ' Nothing, and the query is evaluated again on each enumeration.
            Return UserAccountViewModelCollection?.VmList.OrderBy(Function(x) x.AccountType.ToString)
        End Get
    End Property

    Public Property UserAccountViewModelCollection As UserAccountViewModelCollection
        Get
            Return _UserAccountViewModelCollection
        End Get
        Set(value As UserAccountViewModelCollection)
            ' Assigning raises no change notification, neither for this property nor for
            ' UserAccountViewModelList.
            _UserAccountViewModelCollection = value
        End Set
    End Property

    Public Property SelectedUserAccount As UserAccountViewModel
        Get
            Return m_SelectedUserAccount
        End Get
        Set(value As UserAccountViewModel)
            ' The notifications below run only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_SelectedUserAccount, value, "") Then
                RaisePropertyChanged("SelectedUserAccount")
                RefreshUserAccountDetails()
                ' The newly selected account raises a change on itself so that views bound to it
                ' refresh. The ?. skips this when the selection is cleared.
                SelectedUserAccount?.RaisePropertyChanged("")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each visibility flag is read from SelectedUserAccount or from login state, so this must run
    ''' whenever either changes. A new flag that depends on the selection needs its name added here,
    ''' or its binding will go stale.
    ''' </summary>
    Private Sub RefreshUserAccountDetails()
        RaisePropertyChanged("AddAccount_Visible")
        RaisePropertyChanged("RemoveAccount_Visible")
        RaisePropertyChanged("Login_Visible")
        RaisePropertyChanged("Logout_Visible")
        RaisePropertyChanged("Refresh_Visible")
        RaisePropertyChanged("ReadEmail_Visible")
        RaisePropertyChanged("SendEmail_Visible")
    End Sub

End Class
