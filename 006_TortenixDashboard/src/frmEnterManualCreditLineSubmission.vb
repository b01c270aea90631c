' Edits one credit line submission in a modal dialog. The constructor fills the ledger code,
' department and funding combos and hides department and funding when the education parameters
' turn them off. Display loads the record into the controls, sets the value mask from the finance
' parameters, wires the change handlers and then blocks on ShowDialog. The handlers are added only
' after the controls are filled, so loading does not mark the form as modified. ApplyChanges
' writes the controls back into the same record, raises the modified event for the caller, clears
' Modified and closes the form.
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy.DataService


Public Class frmEnterManualCreditLineSubmission


#Region " Enumerations "
    Public Enum DisplayType

        NewCreditLineSubmission

        MaintainCreditLineSubmission

    End Enum
#End Region

#Region " Events "
    ''' <summary>
    ''' The event passes the same record instance that Display received, after ApplyChanges has
    ''' updated it.
    ''' </summary>
    Public Event CreditLineSubmissionModifed(ByVal tblDLCreditLineSubmission As tblDLCreditLineSubmission)
#End Region


#Region " Methods "
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterManualCreditLineSubmission"
    End Sub

    Public Sub New()
        InitializeComponent()
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupFunding(cbxFunding)

        Dim tblParameterEducation As tblParameterEducation
        tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

        ' Hidden combos are still loaded by Display and written back by ApplyChanges.
        If Not tblParameterEducation.UseFunding Then cbxFunding.Visible = False
        If Not tblParameterEducation.UseDepartment Then cbxDepartment.Visible = False

        tblParameterEducation = Nothing

    End Sub

    Public Sub Display(ByVal tblDLCreditLineSubmission As tblDLCreditLineSubmission)

        m_tblDLCreditLineSubmission = tblDLCreditLineSubmission

        cbxLedgerCode.Value = m_tblDLCreditLineSubmission.LedgerCodeID
        txtNarrative.Text = m_tblDLCreditLineSubmission.Narrative
        txtLineValue.Value = m_tblDLCreditLineSubmission.GoodsValue
        cbxDepartment.Value = m_tblDLCreditLineSubmission.Department
        cbxFunding.Value = m_tblDLCreditLineSubmission.Funding

        Dim tblParameterFinance As tblParameterFinance

        tblParameterFinance = ParameterFinance.tblParameterFinance(ConnectionKey)

        ' This replaces the designer mask with six whole digits and two decimals, as the credit line
        ' form allows. A minus sign is accepted only when negative postings are allowed.
        If tblParameterFinance.AllowNegativePostings Then
            txtLineValue.MaskInput = "{currency:-6.2}"
        Else
            txtLineValue.MaskInput = "{currency:6.2}"
        End If

        tblParameterFinance = Nothing

        AddHandlers()

        ShowDialog()

    End Sub

    ''' <summary>
    ''' All five control change events share this one handler.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Private Sub AddHandlers()
        AddHandler txtLineValue.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler txtNarrative.TextChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxFunding.ValueChanged, AddressOf FormDataChanged

    End Sub

    Public Overrides Sub ApplyChanges()

        With m_tblDLCreditLineSubmission
            .LedgerCodeID = CType(cbxLedgerCode.Value, System.Guid)
            .GoodsValue = txtLineValue.Value
            .Narrative = txtNarrative.Text
            ' The VAT code cannot be edited on this form. It is always taken from the finance
            ' parameters when changes are applied, replacing whatever the record held.
            .Vatcode = ParameterFinance.tblParameterFinance(ConnectionKey).VATCode.Value
            .Funding = CType(cbxFunding.Value, System.Guid)
            .Department = CType(cbxDepartment.Value, System.Guid)

        End With

        RaiseEvent CreditLineSubmissionModifed(m_tblDLCreditLineSubmission)

        Modified = False
        Me.Close()

    End Sub
#End Region

#Region " Private Constants "
    ''' <summary>
    ''' This holds the record between Display and ApplyChanges, so Display must run first.
    ''' </summary>
    Private m_tblDLCreditLineSubmission As tblDLCreditLineSubmission
#End Region

End Class
