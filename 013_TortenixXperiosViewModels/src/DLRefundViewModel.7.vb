Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

    Public ReadOnly Property InvoiceTransDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransDate_Label", "Invoice Date")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransNo_Label", "Invoice No")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransCost_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost")
        End Get
    End Property

    Public ReadOnly Property RefundDue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundDue_Label", "Refund Required")
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalReceiptValue_Label", "Total Receipts")
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalReceiptValue_ToolTip", "Total value of receipts, refunds and journals applied to this invoice")
        End Get
    End Property

    Public ReadOnly Property DebtorBalance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AccoountBalance", "Account Balance : ")
        End Get
    End Property

    Public ReadOnly Property ScheduledPayments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledPayments_Label", "Schedule Pmts : ")
        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_Label", "Last Sch'd Pm't Status : ")
        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_ToolTip", "Status of the last scheduled payment attempted")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundType", "Refund Type : ")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableRefundType_ToolTip", "If the original invoice was paid by Card this will show the available refund type as being Card or Manual else just Manual")
        End Get
    End Property

    Public ReadOnly Property RefundDue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
        End Get
    End Property

    Public ReadOnly Property OrgTransValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_Label", "Orginal Value : ")
        End Get
    End Property

    Public ReadOnly Property OrgTransValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_ToolTip", "Value of the original invoice ")
        End Get
    End Property

    ''' <summary>
    ''' Entry is the default mode; Authorise adds the approve and reject actions.
    ''' </summary>
    Public Enum UseAsEnum
        DLRefundEntry
        DLRefundAuthorise
    End Enum

    Public Property DLRefundLinesLoaded As Boolean
        Get
            Return _DLRefundLinesLoaded
        End Get
        Set(value As Boolean)
            _DLRefundLinesLoaded = value
        End Set
    End Property

    Public ReadOnly Property PeriodDsc As String
        Get
            ' Nothing when no invoice is linked.
            Return LinkedDLInvoiceViewModel?.AcademicYear_AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Formatted As String
        Get
            ' Day, abbreviated month name and two-digit year; the month name follows the current
            ' culture, and the result is empty when no invoice is linked.
            If LinkedDLInvoiceViewModel IsNot Nothing Then Return String.Format("{0:dd-MMM-yy}", LinkedDLInvoiceViewModel.TransDate)
            Return ""
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Formatted As String
        Get
            Return If(LinkedDLInvoiceViewModel Is Nothing, "", LinkedDLInvoiceViewModel.TransNo)
        End Get
    End Property

    Private CommonTaskViewModel As CommonTaskViewModel = Nothing

    Private Property ApplySiblingDiscount As Boolean = False

    Public Sub New(UseAs As UseAsEnum)
        Me.UseAs = UseAs
        InitialiseViewModel()
    End Sub

    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        ' An already loaded item is kept as it is and a default reply is returned without a server
        ' call.
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
        Dim GetItemResult As ServerReplyContext = Await GetItemAsync()
        Return GetItemResult
    End Function

    Public Overrides Function SetDefaults() As Boolean
        ' Status codes used on this screen: "N" new, "A" accepted, "R" rejected.
        Status = "N" 'New
        CreatedBy = XperiosViewModel.CurrentUser.UserID
        Return True
    End Function


    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Core.CommandReplyContext)
        Dim CommandReplyContext As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        Return CommandReplyContext
    End Function

    Public Overrides Function DefineMenuToolBar() As System.Collections.Generic.List(Of ToolBarItem)
        ' Only authorise mode adds toolbar items; in entry mode the existing list is returned
        ' unchanged.
        Select Case UseAs
            Case UseAsEnum.DLRefundAuthorise
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitRefundWindow", "Exit Credit Authorise without confirming"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Authorise", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Authorise", "Authorise Request and issue Card Refund"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Authorise")})
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Accept", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Accept", "Accept request and assume refund manually provided"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Accept")})
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Reject", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Reject", "Reject Request"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Reject")})
        End Select
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case UseAs
            Case UseAsEnum.DLRefundAuthorise
                Select Case ToolBarItemKey
                    Case "Authorise"
                        ' The Authorise (card refund) button shows only when the linked invoice
                        ' has at least one card transaction with a positive value and a non-empty
                        ' card reference; with no such transaction it is hidden and only a manual
                        ' Accept remains.
                        If LinkedDLInvoiceViewModel.CardTransactionViewModelCollection IsNot Nothing Then
                            For Each CardTransactionViewModel As CardTransactionViewModel In LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList
                                If CardTransactionViewModel.TransValue > 0 AndAlso CardTransactionViewModel.CardTransRef <> "" Then
                                    Return True
                                End If
                            Next
                        End If
                        Return False
                    ' Exit, Accept and Reject are always shown in authorise mode.
                    Case Else
                        Return True
                End Select
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returning True makes the supplied text replace the default label; False leaves the default
    ''' for that property.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "TransDate"
                FormattedValue = XperiosLanguage.GetLanguageString("Date_Label", "Date")
                Return True
            Case "CreatedBy"
                FormattedValue = XperiosLanguage.GetLanguageString("RequestedBy", "Requested By")
                Return True
            Case "Narrative"
                FormattedValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' A rejection still stamps the current user and time as the authoriser, so these fields record
    ''' whoever decided the request either way.
    ''' </summary>
    Private Sub RejectRefund()
        AuthorisedBy = XperiosViewModel.CurrentUser.UserID
        AuthorisedDate = Date.Now
        Status = "R"
        ' The task list is only updated when the refund was opened from a task; the pending count
        ' then drops by exactly one.
        If CommonTaskViewModel IsNot Nothing Then
            CommonTaskViewModel.Visible = False
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
            DirectCast(XperiosViewModel.DatabaseManagerViewModel, DatabaseManagerViewModel).AlterTaskCount(CommonTaskViewModel.ParentCollection, -1)
        End If
        CloseAction.Invoke()
    End Sub

    Private Async Function AuthoriseRefundAsync() As Task(Of ServerReplyContext)
        ' When UpdateRequiredAsync returns False this returns a default reply and the record is
        ' not reloaded.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Lookups are loaded here only when the view model has no parent collection, since nothing
        ' else has supplied them.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim GetDLRefundResult As ServerModelReplyContext(Of DLRefundModel) = Await (New DLRefundProxy(UseMaster, False)).GetDLRefundAsync(ItemTransID, IncludeDependantsMask)
        If GetDLRefundResult.Success = False Then Return GetDLRefundResult.ToServerReplyContext
        ' A successful call with no model counts as a failure, so the caller gets an error naming
        ' the missing ID instead of working on an empty item.
        If GetDLRefundResult.Model Is Nothing Then
            GetDLRefundResult.ResultInformation = ""
            GetDLRefundResult.Success = False
            GetDLRefundResult.ErrorContext = New ErrorContext(String.Format("DLRefund with ID {0} not found", ItemTransID), "", "")
            Return GetDLRefundResult.ToServerReplyContext
        Else
            Me.ItemModel = GetDLRefundResult.Model
        End If
        Dim LoadTablesResult As ServerReplyContext = Await LoadLinkedTablesAsync()
        Call AfterGetItemAsync()
        ' Cleared after the reload so the freshly loaded record does not count as edited.
        Modified = False
        Return GetDLRefundResult.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Accepting records a single manual line for the whole refund value with no card transaction
    ''' attached, so the refund is treated as paid outside the system.
    ''' </summary>
    Private Sub AcceptRefund()
        Status = "A"
        Dim DLRefundLineViewModel As DLRefundLineViewModel = AddDLRefundLine()
        DLRefundLineViewModel.CardTransaction = Nothing
        DLRefundLineViewModel.TransValue = TransValue
        DLRefundLineViewModel.ManualRef = "Manually Refunded"
        DLRefundLineViewModel.RefundType = ReceiptType.Manually
        ' The window is closed before the task entry is hidden and the pending count lowered.
        CloseAction.Invoke()
        If CommonTaskViewModel IsNot Nothing Then
            CommonTaskViewModel.Visible = False
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
            DirectCast(XperiosViewModel.DatabaseManagerViewModel, DatabaseManagerViewModel).AlterTaskCount(CommonTaskViewModel.ParentCollection, -1)
        End If
    End Sub

    Private Async Function SendRefundIssuedEmailAsync(TransID As Guid, RefundAmount As Decimal, Last4Digits As String) As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

End Class
