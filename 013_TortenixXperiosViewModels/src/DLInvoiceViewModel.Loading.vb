Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' What the invoice's loaders call (.2's GetItemAsync/EnsureItemLoadedAsync/
''' GetLinkedTablesAsync over ViewModelHelper, .3's UpdateLKDataAsync, .9's EnsureDebtorLoadedAsync
''' and its child-list loaders over FillComboChildListAsync), written on this program's proxies and
''' collections.
''' </summary>
Partial Public Class DLInvoiceViewModel

    Private m_ViewModelHelper As DLInvoiceViewModelHelper
    ''' <summary>
    ''' The invoice's record loads (DLInvoiceViewModelHelper).
    ''' </summary>
    Protected ReadOnly Property ViewModelHelper As DLInvoiceViewModelHelper
        Get
            If m_ViewModelHelper Is Nothing Then m_ViewModelHelper = New DLInvoiceViewModelHelper(Me)
            Return m_ViewModelHelper
        End Get
    End Property

    ''' <summary>
    ''' The name the record goes by in messages: its item type.
    ''' </summary>
    Public ReadOnly Property Label As String
        Get
            Return ItemTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Hands the lookup row UpdateLKDataAsync read to the invoice's lookup.
    ''' </summary>
    Protected Overrides Sub LookupRowRead(Model As Object)
        If Me.LKDLInvoiceViewModel Is Nothing Then Me.InitLookupViewModel()
        Me.LKDLInvoiceViewModel.LKDLInvoiceModel = CType(Model, LKDLInvoiceModel)
    End Sub

    ''' <summary>
    ''' Fills one of the invoice's child lists with the rows of ModelName whose KeyColumn holds the
    ''' invoice's key (TransType the ledger type that key belongs to), each through this program's
    ''' own load of that kind of row:
    ''' receipts, adjustments, refunds and event bookings: the ledger's associated transactions of
    ''' the invoice (one lookup reads them all; entries already listed are not added again);
    ''' invoice lines: the lines of the invoice; the payment schedule: the invoice's schedule (none
    ''' when it has none); schedule lines: the lines of the invoice's schedule; card transactions:
    ''' the cards of the invoice's receipts and refunds.
    ''' </summary>
    Public Async Function FillComboChildListAsync(ChildList As Object, KeyColumn As String, TransType As Integer, ModelName As String) As Task(Of ServerReplyContext)
        Select Case ModelName
            Case "DlReceiptModel", "DlAdjustmentModel", "DlRefundModel", "DlEventBookingModel"
                Return Await CType(ChildList, ContactLedgerViewModelCollection).LoadLookupAssociatedTransactionsAsync(Debtor, TransID)
            Case "DlInvoiceLineModel"
                Return Await CType(ChildList, DLInvoiceLineViewModelCollection).GetLookupItemsFromInvoiceTransIDAsync(TransID)
            Case "DlPaymentScheduleModel"
                If PaymentSchedule.HasValue = False Then Return New ServerReplyContext
                Return Await CType(ChildList, PaymentScheduleViewModelCollection).GetLookupItemAsync(PaymentSchedule.Value)
            Case "DlPaymentScheduleLineModel"
                Return Await PaymentScheduleViewModel.LoadPaymentScheduleLinesAsync()
            Case "DLCardTransactionModel"
                Return Await LoadCardTransactionSchedulesAsync()
        End Select
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The invoice's debtor, once EnsureDebtorLoadedAsync has read it.
    ''' </summary>
    Public Property CurrentDebtor As IContactViewModel

    ''' <summary>
    ''' The ledger the invoice heads: the invoice itself (its Debtor and TransID).
    ''' </summary>
    Public ReadOnly Property ParentInvoiceLedger As DLInvoiceViewModel
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Reads the debtor record Key names (its Debtor) into Key; after a failed read Key keeps no
    ''' record.
    ''' </summary>
    Protected Async Function GetRecord(Of T As DLDebtors.DLDebtorsModel)(Key As T) As Task(Of T)
        Dim Reply = Await New DebtorProxy(UseMaster, False).GetDebtorModelAsync(Key.Debtor, False)
        If Reply.Success Then Key.DebtorModel = Reply.Model
        Return Key
    End Function

End Class

''' <summary>
''' The invoice's record loads: the record read by its key through DLInvoiceProxy with its lines,
''' and read only when not held yet.
''' </summary>
Public Class DLInvoiceViewModelHelper

    Private ReadOnly m_ViewModel As DLInvoiceViewModel

    Public Sub New(ViewModel As DLInvoiceViewModel)
        m_ViewModel = ViewModel
    End Sub

    ''' <summary>
    ''' Reads the invoice's record (by its TransID) when ItemModel, the record held, is Nothing; a
    ''' record held is kept. Caption: what the load shows ("" nothing).
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ItemModel As DLInvoiceModel, Caption As String) As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await m_ViewModel.GetItemAsync(m_ViewModel.TransID, m_ViewModel.IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Reads the invoice ID through DLInvoiceProxy. On success the record replaces ItemModel, its
    ''' linked tables and the after-load hook run, and Modified is cleared after them; a failed
    ''' read keeps the record held. Label: the name the record goes by.
    ''' </summary>
    Public Async Function GetItemAsync_Main(ItemModel As DLInvoiceModel, IncludeDependantsMask As Integer, Label As String, ID As Guid) As Task(Of ServerReplyContext)
        m_ViewModel.BeforeGetItem()
        Dim Reply As ServerModelReplyContext(Of DLInvoiceModel) = Await New DLInvoiceProxy(m_ViewModel.UseMaster, False).GetDLInvoiceModelAsync(ID, IncludeDependantsMask)
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then
            m_ViewModel.ItemModel = Reply.Model
            Await m_ViewModel.GetLinkedTablesAsync()
            Await m_ViewModel.AfterGetItemAsync()
            m_ViewModel.Modified = False
        End If
        Return Reply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Loads the invoice lines ItemModel holds into the invoice's line list.
    ''' </summary>
    Public Async Function GetLinkedTablesAsync(ItemModel As DLInvoiceModel) As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Await m_ViewModel.DLInvoiceLineViewModelCollection.LoadDependantListAsync(ItemModel.DLInvoiceLineModels)
        Return New ServerReplyContext
    End Function

End Class

''' <summary>
''' The terms a ledger document may be posted in (DLInvoiceViewModel.FilterLookup).
''' </summary>
Public Module LedgerLookupExtensions

    ''' <summary>
    ''' True while the term is in effect on OnDate: it has not yet ended.
    ''' </summary>
    <Extension>
    Public Function IsEffective(Term As ILKAcademicYearTermViewModel, OnDate As Date) As Boolean
        Return OnDate.Date <= Term.ToDate.Date
    End Function

End Module
