' Prints the debtor allowance letter, either for one selected debtor or, when the debtor checkbox
' is off, with an empty Guid as the debtor parameter. The constructor fills the debtor combo, and
' Display sets the checkbox and combo before showing the form. DefineReports later reads that
' state to build the stored-procedure call and the business contact fields.
Imports Tortenix.CoreV4

Public Class frmPrintDebtorAllowanceLetter

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintDebtorAllowanceLetter"
    End Sub

    Dim m_Individual As Boolean = Nothing

    Public Sub New()

        InitializeComponent()

        ' The Using block disposes the Debtor object once the combo has its lookup data.
        Using pupil As New Debtor(Common.ConnectionKey)

            ComboLookup.LookupPupilPayer(Me.cbxDebtor, pupil.DebtorIndividualLookup(False, "", ""))
        End Using

    End Sub


    ''' <summary>
    ''' Individual locks the checkbox and combo on the passed debtor. Otherwise the checkbox is
    ''' cleared and the combo hidden.
    ''' </summary>
    Public Overloads Sub Display(ByVal Individual As Boolean, ByVal DebtorID As System.Nullable(Of Guid))

        ' If DebtorID is Nothing, the combo keeps whatever value it already had.
        If DebtorID IsNot Nothing Then
            Me.cbxDebtor.Value = DebtorID
        End If

        If Individual Then
            Me.chkDebtor.Enabled = False
            Me.cbxDebtor.Enabled = False
        Else
            ' Unchecking makes DefineReports send Guid.Empty. It also fires CheckedChanged, which
            ' hides the combo too.
            Me.chkDebtor.Checked = False
            Me.cbxDebtor.Visible = False
        End If
        MyBase.Show()

    End Sub

    Private Sub chkDebtor_CheckedChanged(sender As Object, e As EventArgs) Handles chkDebtor.CheckedChanged
        ' The combo is shown only while a single debtor is chosen.
        Me.cbxDebtor.Visible = Me.chkDebtor.Checked

    End Sub

    Protected Overrides Sub DefineReports()
        Me.Reports.Clear()
        Dim rpt As New Report(Reflection.Assembly.GetExecutingAssembly, "DebtorAllowanceLetter")

        ' The combo value is used only when the box is checked. A hidden or stale selection is
        ' otherwise ignored.
        If Me.chkDebtor.Checked Then
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Debtor", Me.cbxDebtor.Value)
        Else
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Debtor", Guid.Empty)
        End If

        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
        rpt.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Common.curConfiguration.GetBusinessAddressSingleLine(True))
        rpt.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
        rpt.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
        rpt.RunTimeLocalFields.Add("__EmailAddress", Common.curConfiguration.EmailAddress)
        rpt.ReportSQLCommand.CommandText = "rptx_DebtorAllowanceLetter"
        rpt.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(rpt)
    End Sub


    Private Sub frmPrintSchoolSchedules_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub
End Class
