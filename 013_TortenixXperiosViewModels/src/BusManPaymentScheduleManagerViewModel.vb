' Loads the payments due now and the pending card notifications into two bound collections, and
' offers two toolbar commands that, after a yes/no confirmation, ask the payment schedule proxy to
' process either the notifications or the payments for the current customer.
' InitialiseDataloadAsync fills the due-payments collection first and loads notifications only if
' that succeeded. Each load replaces its collection with a new instance through the property
' setter, so bindings are notified. Server failures are shown through
' BaseViewModel.DisplayErrorMessage rather than thrown.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class BusManPaymentScheduleManagerViewModel
    Inherits DialogViewModel

    Private m_PaymentSchedule_SelectDuePaymentsViewModelCollection As PaymentSchedule_SelectDuePaymentsViewModelCollection
    Public Property PaymentSchedule_SelectDuePaymentsViewModelCollection() As PaymentSchedule_SelectDuePaymentsViewModelCollection
        Get
            Return m_PaymentSchedule_SelectDuePaymentsViewModelCollection
        End Get
        Set(value As PaymentSchedule_SelectDuePaymentsViewModelCollection)
            ' PropertyChanged is raised by name only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_PaymentSchedule_SelectDuePaymentsViewModelCollection, value, "") Then
                RaisePropertyChanged("PaymentSchedule_SelectDuePaymentsViewModelCollection")
            End If
        End Set
    End Property

    Private m_PaymentSchedule_SelectNotificationsViewModelCollection As PaymentSchedule_SelectNotificationsViewModelCollection
    Public Property PaymentSchedule_SelectNotificationsViewModelCollection() As PaymentSchedule_SelectNotificationsViewModelCollection
        Get
            Return m_PaymentSchedule_SelectNotificationsViewModelCollection
        End Get
        Set(value As PaymentSchedule_SelectNotificationsViewModelCollection)
            If ChangePropertyValue(m_PaymentSchedule_SelectNotificationsViewModelCollection, value, "") Then
                RaisePropertyChanged("PaymentSchedule_SelectNotificationsViewModelCollection")
            End If
        End Set
    End Property

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems first; its return value is ignored and the two items
        ' here are appended to that same list.
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ProcessNotifications", .ButtonPath = "Email", .ToolBarToolTip = "Process Notifications", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ProcessNotifications")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ProcessPayments", .ButtonPath = "Progress", .ToolBarToolTip = "Process Payments", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ProcessPayments")})
        Return ToolBarItems
    End Function
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim X As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        ' A non-null answer from the base class always wins; only when it returns Nothing does
        ' this class decide, so "ProcessPayments" gives True and an unknown key gives False.
        If Not X Is Nothing Then Return X

        Select Case ToolBarItemKey
            Case "ProcessNotifications", "ProcessPayments"
                X = True
            Case Else
                X = False
        End Select
        Return X
    End Function
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim X As CommandReplyContext
        X = Await MyBase.ProcessCommandAsync(Param)
        ' Commands the base class handles never reach the cases below.
        If X.CommandProcessed Then Return X
        Select Case CStr(Param)
            Case "ProcessNotifications", "ProcessPayments"
                ' Processing runs only if the user confirms the question.
                If BaseViewModel.Question(XperiosLanguage.GetLanguageString("ProcessSchedule_Title", "Process Schedule"), XperiosLanguage.GetLanguageString("ProcessSchedule_Question", "Do you really want to process these card payments now?")) Then
                    Await ProcessPaymentScheduleAsync(CStr(Param))
                End If
                ' The reply is marked processed even when the user declines or processing fails,
                ' so the command is treated as handled.
                X = New CommandReplyContext(True)
            Case Else
                X = Await MyBase.ProcessCommandAsync(Param)
        End Select

        Return X
    End Function

    Private Async Function GetDuePaymentsAsync() As Task(Of ServerReplyContext)
        ' A new collection replaces the old one on every load rather than refilling it.
        PaymentSchedule_SelectDuePaymentsViewModelCollection = New PaymentSchedule_SelectDuePaymentsViewModelCollection(Me, Me)
        Dim X As ServerModelListReplyContext(Of Models.PaymentSchedule_SelectDuePaymentsModel) = Await PaymentSchedule_SelectDuePaymentsViewModelCollection.GetItemsAsync(Date.Now, False)
        If Not X.Success Then
            BaseViewModel.DisplayErrorMessage("Get Due Payments", X.ErrorContext, True, Nothing)
            ' On failure the list reply itself is returned so the caller sees its Success and
            ' ErrorContext; on success a new ServerReplyContext is returned instead.
            Return X
        End If
        Return New ServerReplyContext
    End Function
    Private Async Function GetDueNotificationsAsync() As Task(Of ServerReplyContext)
        PaymentSchedule_SelectNotificationsViewModelCollection = New PaymentSchedule_SelectNotificationsViewModelCollection(Me, Me)
        Dim X As ServerModelListReplyContext(Of Models.PaymentSchedule_SelectNotificationsModel) = Await PaymentSchedule_SelectNotificationsViewModelCollection.GetItemsAsync()
        If Not X.Success Then
            BaseViewModel.DisplayErrorMessage("Get Due Notifications", X.ErrorContext, True, Nothing)
            ' Same contract as GetDuePaymentsAsync: the failed list reply is returned after the
            ' error is displayed.
            Return X
        End If
        Return New ServerReplyContext
    End Function

    Private Async Function ProcessPaymentScheduleAsync(Param As String) As Task
        ' The Using block disposes the proxy after either branch, including when an awaited call
        ' throws.
        Using X As New DataProxy.PaymentScheduleProxy
            If Param = "ProcessNotifications" Then
                ' The notifications path passes CurrentCustomerModel itself.
                Dim R As ServerReplyContext = Await X.ProcessCardTransactionNotificationsAsync(CurrentCustomerModel)
                If Not R.Success Then
                    ' Errors are only displayed here, not returned, so ProcessCommandAsync cannot
                    ' tell success from failure.
                    BaseViewModel.DisplayErrorMessage("Process Card Schedule Notifications", R.ErrorContext, True, Nothing)
                End If
            Else
                ' The payments path sends a CustomerSummaryModel built from six fields copied from
                ' CurrentCustomerModel instead of the customer model itself.
                Dim Y As New CustomerSummaryModel With {
                    .CustomerID = CurrentCustomerModel.CustomerID,
                    .CustomerKey = CurrentCustomerModel.CustomerKey,
                    .CustomerNo = CurrentCustomerModel.CustomerNo,
                    .CustomerNoTxt = CurrentCustomerModel.CustomerNoTxt,
                    .CustomerPrefix = CurrentCustomerModel.CustomerPrefix,
                    .DatabaseMinorVersion = CurrentCustomerModel.DatabaseMinorVersion
                }
                Dim R As ServerReplyContext = Await X.ProcessPaymentSchedulesAsync(Y)
                If Not R.Success Then
                    BaseViewModel.DisplayErrorMessage("Process Card Schedule Payments", R.ErrorContext, True, Nothing)
                End If
            End If
        End Using
    End Function
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Dim X As ServerReplyContext
        X = Await GetDuePaymentsAsync()
        ' If the due-payments load fails, notifications are not requested and that failure is
        ' returned.
        If Not X.Success Then Return X
        X = Await GetDueNotificationsAsync()
        If Not X.Success Then Return X
        ' After both loads succeed, the reply from the notifications load is what the caller
        ' receives.
        Return X
    End Function
End Class
