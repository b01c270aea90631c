' Shows one journal transaction read-only. The constructor fills the lookup combo boxes, then
' Display loads the journal by TransId, fills the date and number labels, binds its lines to the
' grid and shows the form. If no journal is found, an error is shown and the form is closed
' without being shown.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Public Class frmDisplayJournal
    Inherits frmReadOnlyBase

#Region " Methods - Constructors "
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        'Call Functions from the Dropdown Handler
        'to create ValueLists for Other Info Fields
        ComboLookup.LookupBillingPeriod(Me.cbxBillingPeriod)
        ComboLookup.LookupDepartment(Me.cbxDepartment)
        ComboLookup.LookupCreditReason(Me.cbxCreditReason)
        ComboLookup.LookupLedgerCode(Me.cbxLedgerCode)
        ComboLookup.LookupInvoiceSet(Me.cbxInvoiceSet)

    End Sub
#End Region

#Region " Methods - Public Methods "
    Public Overloads Sub Display(ByVal TransId As Guid)
        Dim tmpJournal As tblJournal

        ' The Journal object is disposed right after the fetch, so only the returned record is
        ' used from here on.
        Using oJournal As Journal = New Journal(Common.ConnectionKey)
            tmpJournal = oJournal.GetJournal(TransId)
        End Using

        ' Exiting here means no labels or grid binding are set for a missing record.
        If tmpJournal Is Nothing Then
            CoreFunctions.ShowErrorMessage(String.Format("The journal record with transId : {0} could not be found", TransId.ToString), "Journal")
            Me.Close()
            Exit Sub
        End If

        Me.populate(tmpJournal)

        ' Binding the lines through bstblJournalLine means the grid reads the record's line
        ' collection through that binding source.
        Me.bstblJournalLine.DataSource = tmpJournal.tblJournalLines
        Me.dgJournal.DataSource = bstblJournalLine

        lblTransNo.Text = tmpJournal.TransNo.ToString
        Me.Show()
    End Sub
#End Region

#Region " Methods - Private Methods "
    Private Sub populate(ByVal tblJournal As tblJournal)
        With tblJournal
            Me.lblDate.Text = CoreFunctions.FormatDate(.TransDate)

        End With
    End Sub

#End Region

#Region " Methods - Protected Methods "
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DisplayJournal"

    End Sub
#End Region

End Class
