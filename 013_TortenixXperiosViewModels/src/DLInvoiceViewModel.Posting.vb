Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The invoice as the ledger's posting steps read it (ContactLedgerViewModelCollection's invoice,
''' receipt and status posts): its document reference and key, the state a post puts it in, its
''' totals worked out again from its lines, the line and dates a returned receipt posts against,
''' and its status toggle and save.
''' </summary>
Partial Public Class DLInvoiceViewModel

    ''' <summary>
    ''' The invoice document itself.
    ''' </summary>
    Public ReadOnly Property Invoice As DLInvoiceViewModel
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The invoice the status toggle works on: this one.
    ''' </summary>
    Public ReadOnly Property CurrentInvoice As DLInvoiceViewModel
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The reference the document goes by: INV and its number (INV100).
    ''' </summary>
    Public ReadOnly Property DocumentReferenceNumber As String
        Get
            Return "INV" & TransNo
        End Get
    End Property

    ''' <summary>
    ''' The key the document is known by outside the ledger while it is posted: the state a post
    ''' put it in and its reference (Prepared-INV100, Approve-INV100).
    ''' </summary>
    Public Property ExternalKey As String = ""

    ''' <summary>
    ''' The ledger entry the invoice's mail links (SendPrintInvoiceEmailAsync, SendPrintCreditEmailAsync):
    ''' the credit note chosen among its postings (CurrentRelatedTransaction, which Email Credit
    ''' Link asks for), else the invoice itself, its TransID.
    ''' </summary>
    Public ReadOnly Property Ledger As Guid
        Get
            If CurrentRelatedTransaction IsNot Nothing AndAlso CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit Then Return CurrentRelatedTransaction.TransID
            Return TransID
        End Get
    End Property

    ''' <summary>
    ''' What kind of document the entry is: a debtor ledger invoice or a credit.
    ''' </summary>
    Public ReadOnly Property ViewType As LedgerDocumentType
        Get
            Return If(TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit, LedgerDocumentType.Credit, LedgerDocumentType.Invoice)
        End Get
    End Property

    ''' <summary>
    ''' The invoice line a posting works on: the line current in the invoice's lines.
    ''' </summary>
    Public ReadOnly Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return CType(DLInvoiceLineViewModelCollection?.CurrentListViewModel, DLInvoiceLineViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The currency the invoice is posted in; this program keeps one currency.
    ''' </summary>
    Public ReadOnly Property CurrencyID As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' The date a returned payment of this invoice is posted on: today.
    ''' </summary>
    Public ReadOnly Property ReturnedDate As Date
        Get
            Return Date.Today
        End Get
    End Property

    ''' <summary>
    ''' An invoice takes the state into its key as well.
    ''' </summary>
    Public Overrides Sub AlterState(State As String, ScreenUpdate As UnitOfScreenUpdate)
        MyBase.AlterState(State, ScreenUpdate)
        ExternalKey = State & "-" & DocumentReferenceNumber
        ScreenUpdate.AddScreenUpdate(Sub() RaisePropertyChanged(NameOf(ExternalKey)))
    End Sub

    ''' <summary>
    ''' Works the invoice's value out again from its lines, when they are loaded: the sum of the
    ''' lines' values (not deleted), and its summary values raised again.
    ''' </summary>
    Public Function UpdateRelatedTransTotalsAsync() As Task(Of ServerReplyContext)
        Dim Lines = DLInvoiceLineViewModelCollection?.VmList.Where(Function(x) Not x.IsDeleted).ToList
        If ItemModel IsNot Nothing AndAlso Lines IsNot Nothing AndAlso Lines.Count > 0 Then
            TransValue = Lines.Sum(Function(x) x.TransValue)
        End If
        RefreshInvoiceSummaryValues()
        Return Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Moves the status on to its next one (N to D to R and back to N, as ToggleStatusAsync does);
    ''' False, and no change, for any other status or an invoice whose record is not loaded.
    ''' </summary>
    Public Function ToggleStatus() As Boolean
        If ItemModel Is Nothing Then Return False
        Select Case Status
            Case "N" : Status = "D"
            Case "D" : Status = "R"
            Case "R" : Status = "N"
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Saves the invoice's record.
    ''' </summary>
    Public Async Function SaveRecordAsync() As Task(Of ServerReplyContext)
        Using Proxy As New DataProxy.DLInvoiceProxy(UseMaster)
            Return Await Proxy.UpdateDLInvoiceModelAsync(ItemModel)
        End Using
    End Function

End Class

''' <summary>
''' The kinds of debtor ledger document.
''' </summary>
Public Enum LedgerDocumentType
    Invoice = 0
    Credit = 1
End Enum
