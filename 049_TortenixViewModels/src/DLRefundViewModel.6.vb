' Exposes a debtor refund record to the view, deriving display values from two linked collections:
' the debtor's ledger lines and a financial summary whose current entry supplies balance,
' scheduled payments and last card status. Ledger totals and the available refund type are
' recomputed on every read, and replacing the ledger collection raises change notifications for
' each of them. The UseAs value given to the constructor decides which toolbar tools are added and
' shown. GetItem loads the record through DLRefundProxy, then linked tables, then notifies all
' bindings and clears the modified flag.
#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

#End Region

Partial Public Class DLRefundViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Non-Editable Fields"

#Region "FromJournal"



#End Region

#Region "Referential"

    ''' <summary>
    ''' Public property returving/setting the records held in the linked table.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property Debtor_SelectLedgerViewModelCollection As Debtor_SelectLedgerViewModelCollection
        Get
            ' The ledger collection is kept in the field
            ' m_DLInvoice_SelectAllocatedTransactionsViewModelCollection, so code that reads that
            ' field sees the same object as this property.
            Return m_DLInvoice_SelectAllocatedTransactionsViewModelCollection
        End Get
        Set(ByVal value As Debtor_SelectLedgerViewModelCollection)
            ' Notifications are raised only when ChangePropertyValue returns True. The computed
            ' totals and refund type have no setters, so these calls are the only way their
            ' bindings learn that the ledger lines were replaced.
            If ChangePropertyValue(Of Debtor_SelectLedgerViewModelCollection)(m_DLInvoice_SelectAllocatedTransactionsViewModelCollection, value, "") Then
                RaisePropertyChanged("Debtor_SelectLedgerViewModelCollection")
                RaisePropertyChanged("AvailableRefundType")
                RaisePropertyChanged("TotalReceiptValue_Formatted")
                RaisePropertyChanged("TotalCreditValue_Formatted")
                RaisePropertyChanged("NettValue_Formatted")
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorBalance_Formatted As Object
        Get

            ' Returns Nothing rather than a formatted zero when the summary collection or its
            ' current entry is missing, so the bound field is left empty.
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return Nothing
            Return Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.DebtorBalance_Formatted

        End Get
    End Property

    Public ReadOnly Property ScheduledPayments_Formatted As Object
        Get

            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return Nothing
            Return Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.ScheduledPayments_Formatted

        End Get
    End Property

    Public ReadOnly Property LastCardPaymentStatus_Formatted As Object
        Get

            ' With no summary loaded this returns Nothing, whereas a loaded summary with an
            ' unrecognised or empty status code returns "n/a".
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return Nothing
            ' Maps single-letter codes to text. "F" gives "Failed", "S" gives "Success", "E" gives
            ' "Card Expired"; any other code falls to "n/a".
            Select Case Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.LastCardPaymentStatus
                Case "F"
                    Return "Failed"
                Case "S"
                    Return "Success"
                Case "E"
                    Return "Card Expired"
                Case Else
                    Return "n/a"
            End Select

        End Get
    End Property


    Public ReadOnly Property AvailableRefundType As String
        Get

            ' Without a ledger collection the result is "Manual Only", a different string from the
            ' "Manual" returned when lines exist but none qualify.
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return "Manual Only"

            ' Scans the filtered list, so lines hidden by the current filter cannot make a card
            ' refund available. The first receipt carrying a card transaction reference ends the
            ' loop.
            For Each vm As Debtor_SelectLedgerViewModel In Debtor_SelectLedgerViewModelCollection.vmFilteredList

                ' Uses the same test as the Authorise tool in ShowToolBarTool, so the displayed
                ' refund type and the Authorise button agree.
                If vm.TransType = TransTypeEnum.DebtorLedgerReceipt AndAlso vm.CardTransRef <> "" Then Return "Via Card or Manual"

            Next

            Return "Manual"

        End Get
    End Property

    ''' <summary>
    ''' Returns the total confirmed Receipt values assigned to this refund.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TotalReceiptValue_Formatted As String
        Get

            ' An absent ledger shows a formatted zero, using the current culture's currency
            ' format.
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return String.Format("{0:c}", 0)

            ' Sums the unfiltered list, counting receipts and refunds whose status is not "R" and
            ' excluding the line whose TransID matches this refund. For example, receipts of 50
            ' and 20 plus a status "R" receipt of 10 give 70.
            Return String.Format("{0:c}", Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) (x.TransType = TransTypeEnum.DebtorLedgerReceipt Or x.TransType = TransTypeEnum.DebtorLedgerRefund) And x.Status <> "R" And x.TransID <> TransID).Sum(Function(x) x.TransValue))

        End Get
    End Property

    ''' <summary>
    ''' Returns the total confirmed refund and journal values assigned to this refund.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TotalCreditValue_Formatted As String
        Get

            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return String.Format("{0:c}", 0)

            ' Counts only adjustment lines not in status "R", also over the unfiltered list.
            ' Unlike the receipt total, it does not exclude this refund's own TransID.
            Return String.Format("{0:c}", Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) (x.TransType = TransTypeEnum.DebtorLedgerAdjustment) And x.Status <> "R").Sum(Function(x) x.TransValue))

        End Get
    End Property

    Public ReadOnly Property NettValue_Formatted As String
        Get

            ' Both references are null-checked here because the result adds the invoice value to
            ' the ledger sum.
            If Debtor_SelectLedgerViewModelCollection Is Nothing Or DLInvoiceVewModel Is Nothing Then Return String.Format("{0:c}", 0)

            ' Invoice value plus the same adjustment sum as TotalCreditValue_Formatted. For
            ' example, an invoice of 120 with adjustments totalling -20 shows 100.
            Return String.Format("{0:c}", DLInvoiceVewModel.TransValue + (Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) (x.TransType = TransTypeEnum.DebtorLedgerAdjustment) And x.Status <> "R").Sum(Function(x) x.TransValue)))

        End Get
    End Property

#End Region


    Public ReadOnly Property InvoiceTransValue_Formatted As String
        Get

            ' Shows a formatted zero rather than an empty field when no invoice is linked.
            If DLInvoiceVewModel Is Nothing Then Return String.Format("{0:c}", 0)

            Return String.Format("{0:c}", DLInvoiceVewModel.TransValue)


        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Formatted As String
        Get

            If DLInvoiceVewModel Is Nothing Then Return ""

            ' Formats as a two-digit day, abbreviated month name and two-digit year.
            Return String.Format("{0:dd-MMM-yy}", DLInvoiceVewModel.TransDate)

        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Formatted As String
        Get

            If DLInvoiceVewModel Is Nothing Then Return ""

            Return CStr(DLInvoiceVewModel.TransNo)

        End Get
    End Property


#Region "Labels"

    ''' <summary>
    ''' Returns the label 'Refund No'.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RefundNo_Label() As String
        Get
            ' Each label is looked up by a resource key, and the English text is passed alongside
            ' as the second argument.
            Return Language.GetLanguageString("RefundNo_Label", "Refund No : ")
        End Get
    End Property

#Region "Invoice Details"


    Public ReadOnly Property InvoiceTransDate_Label As String
        Get

            Return Language.GetLanguageString("InvoiceTransDate_Label", "Invoice Date : ")

        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Label As String
        Get

            Return Language.GetLanguageString("InvoiceTransNo_Label", "Invoice No : ")

        End Get
    End Property


    Public ReadOnly Property InvoiceTransCost_Label As String
        Get

            Return Language.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost : ")

        End Get
    End Property


    Public ReadOnly Property TotalCreditValue_Label As String
        Get

            Return Language.GetLanguageString("TotalCreditValue_Label", "Total Adjustments : ")


        End Get
    End Property

    Public ReadOnly Property RefundDue_Label As String
        Get

            Return Language.GetLanguageString("RefundDue_Label", "Refund Required : ")

        End Get
    End Property

    Public ReadOnly Property NettCost_Label As String
        Get

            Return Language.GetLanguageString("NettCost_Label", "Nett Cost : ")

        End Get
    End Property

    Public ReadOnly Property NettCost_ToolTip As String
        Get

            Return Language.GetLanguageString("NettCost_ToolTip", "Value due after adjustments")

        End Get
    End Property


    Public ReadOnly Property TotalReceiptValue_Label As String
        Get

            Return Language.GetLanguageString("TotalReceiptValue_Label", "Total Receipts : ")


        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_ToolTip As String
        Get

            Return Language.GetLanguageString("TotalReceiptValue_ToolTip", "Total value of receipts, refunds and journals applied to this invoice")


        End Get
    End Property


    Public ReadOnly Property DebtorBalance_Label As String
        Get

            Return Language.GetLanguageString("DebtorBalance_Label", "Account Balance : ")

        End Get
    End Property

    Public ReadOnly Property ScheduledPayments_Label As String
        Get

            Return Language.GetLanguageString("ScheduledPayments_Label", "Schedule Pmts : ")

        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_Label As String
        Get

            Return Language.GetLanguageString("LastScheduledPaymentStatus_Label", "Last Sch'd Pm't Status : ")

        End Get
    End Property


    Public ReadOnly Property LastScheduledPaymentStatus_ToolTip As String
        Get

            Return Language.GetLanguageString("LastScheduledPaymentStatus_ToolTip", "Status of the last scheduled payment attempted")

        End Get
    End Property


    Public ReadOnly Property AvaliableRefundType_Label As String
        Get

            ' The property name is spelled "Avaliable" but the resource key is
            ' "AvailableRefundType_Label"; bindings use the property spelling, and translations
            ' use the key spelling.
            Return Language.GetLanguageString("AvailableRefundType_Label", "Refund Type : ")

        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_ToolTip As String
        Get

            Return Language.GetLanguageString("AvailableRefundType_ToolTip", "If the original invoice was paid by Card this will show the available refund type as being Card or Manual else just Manual")


        End Get
    End Property


#End Region

#End Region

#End Region

#Region "Overriden Methods"

    ''' <summary>
    ''' Overridden to set defaults for required fields.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SetDefaults() As Boolean

        ' New refunds start in status "N" and record the signed-in user as requester.
        Status = "N"
        CreatedBy = EnsembleViewModel.CurrentUser.UserID

        Return True

    End Function

    ''' <summary>
    ''' Adds the required command tools to the MenuToolBar.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The base call runs first and its return value is discarded; the authorise tools are
        ' appended to ToolBarItems after whatever it placed there.
        MyBase.DefineMenuToolBar()

        Select Case UseAs

            Case UseAsEnum.DLRefundAuthorise

                'Main Menu
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = Language.GetLanguageString("ExitRefundWindow", "Exit Credit Authorise without confirming"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
                ' Visibility is supplied as a lambda, so ShowToolBarTool is evaluated each time
                ' the toolbar checks the tool rather than once here.
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Authorise", .ToolBarToolTip = Language.GetLanguageString("Authorise", "Authorise Request and issue Card Refund"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Authorise")})
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Accept", .ToolBarToolTip = Language.GetLanguageString("Accept", "Accept request and assume refund manually provided"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Accept")})
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Reject", .ToolBarToolTip = Language.GetLanguageString("Reject", "Reject Request"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Reject")})

        End Select


        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Returns true if the specified tool should be visisble.
    ''' </summary>
    ''' <param name="ToolBarItemKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Select Case UseAs

            Case UseAsEnum.DLRefundAuthorise

                Select Case ToolBarItemKey

                    Case "Authorise"

                        ' Authorise is hidden until ledger lines exist and at least one filtered
                        ' receipt carries a card transaction reference.
                        If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return False

                        For Each vm As Debtor_SelectLedgerViewModel In Debtor_SelectLedgerViewModelCollection.vmFilteredList

                            If vm.TransType = TransTypeEnum.DebtorLedgerReceipt AndAlso vm.CardTransRef <> "" Then
                                Return True
                            End If

                        Next

                        Return False

                End Select

                ' Every other tool in authorise mode, and every tool in any other mode, is
                ' visible.
                Return True

        End Select

        Return True

    End Function

    ''' <summary>
    ''' Returns the DisplayPrompt of a property used as a label.
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean

        ' Returns True only for the three handled property names, setting FormattedValue through
        ' ByRef; for any other name it returns False and leaves FormattedValue untouched.
        Select Case PropertyName

            Case "TransDate"

                FormattedValue = Language.GetLanguageString("Date_Label", "Date : ")
                Return True

            Case "CreatedBy"

                FormattedValue = Language.GetLanguageString("RequestedBy", "Requested By : ")
                Return True

            Case "Narrative"

                FormattedValue = Language.GetLanguageString("Narrative", "Narrative : ")
                Return True

        End Select

        Return False

    End Function

    ''' <summary>
    ''' Retrieves the item from the database.
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' ID is assigned before delegating because the overload below reads Me.ID when calling the
        ' proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Retrieves the item from the database.
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Specifies what child data to include in the search results.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before the early return, so it is kept even when no
        ' reload happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty ServerReplyContext is returned without contacting
        ' the server.
        If Not UpdateRequired() Then Return New ServerReplyContext

        ' Lookups are loaded only for a standalone item; an item inside a ParentCollection skips
        ' this step.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()

        BeforeGetItem()

        Dim DLRefundProxy = New DLRefundProxy

        Dim rc = Await DLRefundProxy.GetDLRefundAsync(ID, Me.IncludeDependantsMask, False)

        If rc.Success Then

            ' A successful reply with no model is turned into a failure carrying a not-found
            ' error, so callers checking Success never receive an empty item.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext($"DLRefund with ID {ID} not found", "", "")
                Return rc.ToServerReplyContext
            End If

            ' The model is assigned before LoadLinkedTables and AfterGetItem run, so both operate
            ' on the newly loaded record.
            ItemModel = rc.Model

            LoadLinkedTables()

            AfterGetItem()

            ' An empty property name tells bindings that every property may have changed, which
            ' refreshes all the computed totals at once.
            RaisePropertyChanged("")
            ' Modified is cleared last so that the loading steps above do not leave the freshly
            ' loaded item marked as changed.
            Modified = False

        End If

        Return rc.ToServerReplyContext

    End Function

#End Region


#Region "Code"



    ''' <summary>
    '''  Creates a new DLRefundViewModel instance representing the requirements of the view.
    ''' </summary>
    ''' <param name="UseAs"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal UseAs As UseAsEnum)
        MyBase.New()

        ' UseAs is set before ViewModelInitialisation and before any toolbar is built, because
        ' DefineMenuToolBar and ShowToolBarTool branch on it.
        Me.UseAs = UseAs

        Select Case UseAs
            ' Entry mode needs no extra setup; only authorise mode sets a usage description.
            Case UseAsEnum.DLRefundEntry

            Case UseAsEnum.DLRefundAuthorise

                ViewModelUseDsc = Language.GetLanguageString("AuthoriseRefundRequest", "Authorise Refund Request")

        End Select

        ViewModelInitialisation()

    End Sub

#End Region


End Class
