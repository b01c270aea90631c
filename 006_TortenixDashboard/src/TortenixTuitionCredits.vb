' A user control that lists a debtor's pupil tuition credits in a grid and turns each newly raised
' credit into an invoice, a payslip and a ledger allocation held in memory. Display must run
' first: it sets the debtor and function key, fills the pupil combo and loads the credit list that
' later steps add to. BuildRibbon merges the control's tools into the host ribbon, and
' RibbonToolClick dispatches the New and Edit tools to popup forms. A new credit comes back
' through TuitionCreditRaised, which appends to four member lists. UpdateOk writes those lists to
' the database; nothing is saved before it is called.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class TortenixTuitionCredits
    Private Enum PaymentType
        Cash = 0
        Cheque = 1
        OnAccount = 5
    End Enum

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ''' <summary>
    ''' Created only by Display, so Display must run before a credit is raised, or the Add in
    ''' TuitionCreditRaised would fail on Nothing.
    ''' </summary>
    Private m_listPupilTuitionCredit As List(Of DataObject.Models.tblPupilTuitionCredit)

    ''' <summary>
    ''' These three lists are appended to only in TuitionCreditRaised, one entry per raised credit,
    ''' and are written out by UpdateOk.
    ''' </summary>
    Private m_listDLInvoice As New List(Of DataObject.Models.tblDLInvoice)
    Private m_listPayslip As New List(Of DataObject.Models.tblPayslip)
    Private m_listLedgerAllocation As New List(Of DataObject.Models.tblLedgerAllocation)
    ''' <summary>
    ''' Set by Display; it becomes the invoice's debtor and the payslip line's account number for
    ''' every credit raised.
    ''' </summary>
    Private m_Debtor As Guid
    Private m_FunctionKey As String
    Private m_dtoPupilNameLookupList As List(Of DataObject.dtoPupilNameLookup)

    Public Event TuitionCreditsChanged()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Replaces the credit list with fresh data for the debtor, so any in-memory credits from
    ''' earlier calls are dropped from the grid and from UpdateOk.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal Debtor As Guid)

        m_Debtor = Debtor
        m_FunctionKey = FunctionKey

        'Get a list of the Pupils
        Using dalPupil As New Pupil(common.ConnectionKey)
            m_dtoPupilNameLookupList = dalPupil.PupilNameLookup(m_Debtor)
        End Using

        'Populate the Pupil combo
        ComboLookup.LookupPupil(cbxPupil, m_dtoPupilNameLookupList)

        Using dalPupilTuitionCredit As New PupilTuitionCredit(common.ConnectionKey)
            m_listPupilTuitionCredit = dalPupilTuitionCredit.GetPupilTuitionCredits(m_Debtor)
        End Using

        ' Sorted by DateCreated; unlike the refresh in TuitionCreditRaised, this binding does not
        ' filter out Deleted rows.
        bsPupilTuitionCredits.DataSource = (From _tblPupilTuitionCredit In m_listPupilTuitionCredit Order By _tblPupilTuitionCredit.DateCreated).ToList
        dgTuitionCredits.DataSource = bsPupilTuitionCredits

    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ' The merged tools carry the "TuitionCredit_" prefix, which is why RibbonToolClick matches
        ' keys such as "TuitionCredit_New".
        CoreFunctions.MergeRibbon("TuitionCredit_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("Delete").SharedProps.Enabled = False
        m_ContainerToolBarManager.Tools("Edit").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True only when this control handled the tool, so the caller can handle any other key
    ''' itself.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Dim _listPupil As List(Of dtoPupilNameLookup)

        Select Case e.Tool.Key
            Case "TuitionCredit_New"
                Using _dalPupil As New Pupil(common.ConnectionKey)
                    _listPupil = _dalPupil.PupilNameLookup(m_Debtor)
                End Using

                ' A debtor with no pupils cannot take a credit, so the user is told and the click
                ' is reported as unhandled.
                If _listPupil.Count = 0 Then
                    CoreFunctions.ShowErrorMessage("This debtor has no dependent pupils. Please use the Pupil Applications to first add tuition credit", "Debtor")
                    Return False
                End If


                'Get the tuition credit changes from the form and process them when ok clicked or when normal form closes
                Dim newTCForm As New frmNewPupilTuitionCredit
                ' The form is shown modelessly, so this method returns at once; the credit arrives
                ' later through the form's event, which calls TuitionCreditRaised below.
                AddHandler newTCForm.TuitionCreditRaised, AddressOf TuitionCreditRaised
                newTCForm.Display(m_Debtor, _listPupil, Nothing)
                newTCForm.Show()
                Return True
            Case "TuitionCredit_EditTuitionCredit"
                If Me.dgTuitionCredits.ActiveRow IsNot Nothing Then
                    ' ListObject is the tblPupilTuitionCredit bound to the active grid row through
                    ' bsPupilTuitionCredits.
                    Dim _tblPupilTuitionCredit As DataObject.Models.tblPupilTuitionCredit = Me.dgTuitionCredits.ActiveRow.ListObject
                    Dim newTCForm As New frmNewPupilTuitionCredit
                    newTCForm.Display(m_Debtor, _tblPupilTuitionCredit)
                    newTCForm.Show()
                    ' Raised straight after the modeless Show, before the user has made any edit
                    ' in the form.
                    RaiseEvent TuitionCreditsChanged()
                    Return True
                End If

        End Select

        Return False

    End Function

    Private Sub TortenixTuitionCredits_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The combo lookups read the database, so they are skipped when the control is hosted in
        ' the designer.
        If Me.DesignMode = False Then
            ComboLookup.LookupActivityRate(cbxActivityRate, "", False)
            ComboLookup.LookupBillingType(cbxBillingType)
            ComboLookup.LookupLedgerCode(cbxLedgerCode)
        End If
    End Sub

    ''' <summary>
    ''' Builds an invoice, a payslip and an allocation for one credit and queues them with the
    ''' credit; nothing here writes to the database.
    ''' </summary>
    Private Sub TuitionCreditRaised(ByVal tblPupilTuitionCredit As DataObject.Models.tblPupilTuitionCredit)


        Try
            Dim _tblDLInvoice As New DataObject.Models.tblDLInvoice
            Dim _tblDLInvoiceLine As New DataObject.Models.tblDLInvoiceLine
            _tblDLInvoice.Debtor = m_Debtor

            'Set up the Invoice Header
            Using dalInvoiceSet As New InvoiceSet(common.ConnectionKey)
                ' Uses the first invoice set returned; an empty lookup throws, and the Catch below
                ' reports it.
                _tblDLInvoice.InvoiceSetId = dalInvoiceSet.InvoiceSetLookup(False).Item(0).ID
            End Using
            Using dalBillingType As New BillingType(common.ConnectionKey)
                ' The billing type and ledger code are the ones of the credit being added.
                _tblDLInvoice.BillingPeriod = dalBillingType.GetBillingPeriodFromDate(tblPupilTuitionCredit.BillingType, Date.Now).BillingPeriod
            End Using

            _tblDLInvoice.TransDate = Date.Now

            'Set up the Invoice Line
            Using dalActivityRate As New ActivityRate(common.ConnectionKey)
                Dim _tblActivityRate = dalActivityRate.GetActivityRate(tblPupilTuitionCredit.ActivityRate)
                ' Duration is divided by 60 and multiplied by the first charge's Band1Charge; "/"
                ' is floating division, so a Duration of 90 and a charge of 40 give 1.5 × 40 = 60.
                _tblDLInvoiceLine.GoodsValue = (tblPupilTuitionCredit.Duration / 60) * _tblActivityRate.tblActivityRateCharges.Item(0).Band1Charge
            End Using
            _tblDLInvoiceLine.VATCode = ParameterFinance.tblParameterFinance(common.ConnectionKey).VATCode


            Using dalVATCode As New VATCode(common.ConnectionKey)
                _tblDLInvoiceLine.VATRate = dalVATCode.GetVATCode(_tblDLInvoiceLine.VATCode).VATRate
            End Using

            ' The rate is a percentage: a rate of 20 on goods of 60 gives a VATValue of 12.
            _tblDLInvoiceLine.VATValue = (_tblDLInvoiceLine.VATRate * _tblDLInvoiceLine.GoodsValue) / 100

            ' The header total is the credit's TotalPaid, not GoodsValue plus VATValue, so the two
            ' can differ.
            _tblDLInvoice.TransValue = tblPupilTuitionCredit.TotalPaid
            _tblDLInvoice.DueDate = Date.Now
            _tblDLInvoice.PrintRequired = 0
            _tblDLInvoice.OrderNo = ""
            _tblDLInvoice.Status = ""
            _tblDLInvoice.InvoiceHeading = "Automatic Invoice for Tuition Credits"
            _tblDLInvoice.FootNotes = ""
            _tblDLInvoice.RequiresFinanceSync = 0

            ' The credit, the invoice line, the payslip, its line and the allocation all take the
            ' TransID held on this new invoice object, which ties the records together.
            tblPupilTuitionCredit.Invoice = _tblDLInvoice.TransID

            _tblDLInvoiceLine.TransID = _tblDLInvoice.TransID
            _tblDLInvoiceLine.TransLineNo = 1
            _tblDLInvoiceLine.SourceType = 11
            _tblDLInvoiceLine.SourceID = tblPupilTuitionCredit.PupilTuitionCredit
            _tblDLInvoiceLine.Narrative = tblPupilTuitionCredit.PaymentNotes
            _tblDLInvoiceLine.LedgerCodeID = tblPupilTuitionCredit.LedgerCode
            _tblDLInvoiceLine.Funding = tblPupilTuitionCredit.Funding
            _tblDLInvoiceLine.Department = tblPupilTuitionCredit.Department
            _tblDLInvoiceLine.PupilID = tblPupilTuitionCredit.Pupil
            _tblDLInvoiceLine.ActivityRate = tblPupilTuitionCredit.ActivityRate


            Dim _tblPayslipLine As New DataObject.Models.tblPayslipLine
            ' The line is attached only after its fields are set; it is the invoice's single line,
            ' numbered 1.
            _tblDLInvoice.tblDLInvoiceLines.Add(_tblDLInvoiceLine)

            'Set up the Payslip Header
            Dim _tblPayslip As New DataObject.Models.tblPayslip
            _tblPayslip.TransID = _tblDLInvoice.TransID
            _tblPayslip.TransDate = Date.Now
            _tblPayslip.Ref = ""
            ' The payslip mirrors the invoice total, so the receipt matches the invoice header
            ' rather than the line value.
            _tblPayslip.TransValue = _tblDLInvoice.TransValue

            _tblPayslipLine.TransID = _tblDLInvoice.TransID
            _tblPayslipLine.TransLineNo = 1
            _tblPayslipLine.AccountType = 127
            _tblPayslipLine.AccountNo = m_Debtor
            _tblPayslipLine.TransValue = _tblDLInvoice.TransValue
            _tblPayslipLine.ReceiptType = 0
            _tblPayslipLine.Narrative = tblPupilTuitionCredit.PaymentNotes
            _tblPayslipLine.ChequeNo = tblPupilTuitionCredit.ChequeNo
            _tblPayslipLine.PaySlipNo = ""
            _tblPayslipLine.PaySlipDate = Date.Now
            _tblPayslipLine.InvoiceSetID = _tblDLInvoice.InvoiceSetId
            _tblPayslipLine.BillingType = tblPupilTuitionCredit.BillingType
            _tblPayslip.tblPayslipLines.Add(_tblPayslipLine)

            ' Links the credit to its receipt line.
            tblPupilTuitionCredit.ReceiptLine = _tblPayslipLine.TransLineId

            'Set up the Ledger Allocation
            Dim _tblLedgerAllocation As New DataObject.Models.tblLedgerAllocation
            _tblLedgerAllocation.DebitTransID = _tblDLInvoice.TransID
            _tblLedgerAllocation.DebitTransLineID = _tblDLInvoiceLine.TransLineID
            ' The debit side is the invoice line and the credit side is the payslip line. Amount
            ' is the negated payslip total, so a TotalPaid of 60 gives -60.
            _tblLedgerAllocation.DebitTransType = 110 'DLInvoice
            _tblLedgerAllocation.CreditTransID = _tblPayslip.TransID
            _tblLedgerAllocation.CreditTransLineID = _tblPayslipLine.TransLineId
            _tblLedgerAllocation.CreditTransType = 510 'Payslip
            _tblLedgerAllocation.Amount = -_tblPayslip.TransValue


            ' Queued only; UpdateOk saves them later.
            m_listPayslip.Add(_tblPayslip)
            m_listDLInvoice.Add(_tblDLInvoice)
            m_listLedgerAllocation.Add(_tblLedgerAllocation)


            m_listPupilTuitionCredit.Add(tblPupilTuitionCredit)
            ' Rebinds the grid with the new credit, leaving out Deleted rows and sorting by
            ' DateCreated.
            bsPupilTuitionCredits.DataSource = (From _tblPupilTuitionCredit In m_listPupilTuitionCredit Where _tblPupilTuitionCredit.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Order By _tblPupilTuitionCredit.DateCreated).ToList

            dgTuitionCredits.DataSource = bsPupilTuitionCredits
            dgTuitionCredits.DataBind()

            ' Lets the host know the credit list has changed.
            RaiseEvent TuitionCreditsChanged()

        Catch ex As Exception
            ' If the failure comes before the lists are appended, none of them change and the
            ' credit is not added.
            CoreFunctions.ShowErrorMessage("There was a problem saving the Pupil Tuition Credits - " & ex.Message, "Pupil Tuition Credits")
        End Try

    End Sub

    ''' <summary>
    ''' One UpdateContext, built from the current user and the function key, is shared by every
    ''' write. The order is payslips, invoices, credits, then allocations. Any exception stops the
    ''' sequence at that point and returns False after showing the message.
    ''' </summary>
    Public Function UpdateOk() As Boolean

        Dim _updateContext As DataObject.UpdateContext

        Try
            _updateContext = New DataObject.UpdateContext(common.CurrenttblUser.UserID, m_FunctionKey)

            'Update Payslips
            Using _dalPayslip As New Payslip(common.ConnectionKey)
                For Each _Payslip In m_listPayslip
                    _dalPayslip.UpdatePayslip(_updateContext, _Payslip)
                Next
            End Using

            'Update DLInvoices
            Using _dalDLInvoice As New DLInvoice(common.ConnectionKey)
                For Each _DLInvoice In m_listDLInvoice
                    _dalDLInvoice.UpdateDLInvoice(_updateContext, _DLInvoice)
                Next
            End Using

            'Save the Pupil Tuition Credits
            Using _dalPupilTuitionCredit As New PupilTuitionCredit(common.ConnectionKey)
                ' This includes the credits loaded by Display as well as new ones, since both sit
                ' in the same list.
                For Each _PupilTuitionCredit In m_listPupilTuitionCredit
                    _dalPupilTuitionCredit.UpdatePupilTuitionCredit(_updateContext, _PupilTuitionCredit)
                Next
            End Using

            'Save the ledger allocations
            Using _dalLedgerAllocation As New LedgerAllocation(common.ConnectionKey)
                For Each _tblLedgerAllocation In m_listLedgerAllocation
                    ' Allocations go last, after the payslips and invoices they refer to have been
                    ' written.
                    _dalLedgerAllocation.UpdateLedgerAllocation(_updateContext, _tblLedgerAllocation)
                Next
            End Using

            Return True

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("There was a problem saving the Pupil Tuition Credits - " & ex.Message, "Pupil Tuition Credits")
            Return False
        End Try

    End Function

End Class
