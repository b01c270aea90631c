' Form for editing one finance parameter table: loading fetches the table, shows it and clears
' Modified, and edits set Modified through FormDataChanged. UpdateOK saves the table and refreshes
' the console menu, while ClearForm reloads it and drops unsaved edits.
Imports Tortenix.CoreV4

Partial Public Class frmParameterFinance
    Inherits frmSingleBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ParameterFinance"
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        AddHandlers()
        ' The combo lists are filled in the constructor, so they are ready before Load shows the
        ' data.
        ComboLookup.LookupVatCode(cbxVATCode)
        ComboLookup.LookupLedgerCode(cbxDDLedgerCode)
        ComboLookup.LookupBillingType(cbxDDBillingType)
        ComboLookup.LookupDepartment(cbxDDDepartment)
        ComboLookup.LookupBank(cbxBank)
    End Sub

    Private Sub frmParameterFinance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        m_tblParameterFinance = Tortenix.Dashboard.ParameterFinance.tblParameterFinance(Common.ConnectionKey)
        DisplayData()
        ' Cleared after DisplayData so the values just loaded count as unchanged.
        Modified = False
    End Sub

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            Tortenix.Dashboard.ParameterFinance.UpdateParameterFinance(Common.ConnectionKey, UpdateContext, m_tblParameterFinance)
            Common.DashboardConsole.updatemenu()
            ' Modified is cleared only when saving succeeds; on failure the error is shown, False
            ' is returned and the edits stay pending.
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Public Overrides Function ClearForm() As Boolean
        Try
            m_tblParameterFinance = Tortenix.Dashboard.ParameterFinance.tblParameterFinance(Common.ConnectionKey)
            DisplayData()
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

End Class
