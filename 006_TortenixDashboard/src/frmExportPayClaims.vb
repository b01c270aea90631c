Imports Tortenix.CoreV4
Imports Tortenix.DataObject

''' <summary>
''' Writes the teacher pay claims processed on a chosen date to a CSV file for the payroll.
''' </summary>
Public Class frmExportPayClaims
    Inherits frmProcessBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExportClaim"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Using oTeacher As New Teacher(Common.ConnectionKey)
            Dim Table As DataTable = oTeacher.GetTeacherPayClaimProcessedDates()
            cbxProcessedDate.DataSource = Table
            cbxProcessedDate.ValueMember = Table.Columns(0).ColumnName
            cbxProcessedDate.DisplayMember = Table.Columns(0).ColumnName
        End Using
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        SaveFileDialog.DefaultExt = ".csv"
        SaveFileDialog.Filter = "CSV (Comma Delimited)|*.csv"
        If SaveFileDialog.ShowDialog = DialogResult.OK Then txtOutputFile.Text = SaveFileDialog.FileName
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add("Processed " & cbxProcessedDate.Text)
    End Sub

    Public Overrides Function StartProcess() As Boolean

        If cbxProcessedDate.Value Is Nothing OrElse Not IsDate(cbxProcessedDate.Value) Then
            CoreFunctions.ShowErrorMessage("Please select the date the pay claims were processed", "Export Pay Claims")
            Return False
        ElseIf txtOutputFile.Text.Trim = "" Then
            CoreFunctions.ShowErrorMessage("Please choose the file to export to", "Export Pay Claims")
            Return False
        End If

        setStatusText("Reading Pay Claims")
        Dim listClaims As List(Of dtoTeacherPaymentExtract)
        Using oTeacher As New Teacher(Common.ConnectionKey)
            listClaims = oTeacher.GetTeacherPayClaimExport(CDate(cbxProcessedDate.Value), Connector.ConnectorSharedData.curConnection.TortenixCustomerNo)
        End Using

        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("PayReference,Title,FirstName,LastName,NINumber,LedgerCode,PayCode,PayDue,VAT,Duration,PayScale,PayScalePoint,FinancialCode")
        For Each Claim As dtoTeacherPaymentExtract In listClaims
            sb.AppendLine(String.Join(",", New String() {Claim.PayReference, Claim.Title, Claim.FirstName, Claim.LastName, Claim.NINumber, Claim.LedgerCodeDsc, Claim.PayCode,
                                                          Claim.PayDue.ToString("0.00"), Claim.VAT.ToString("0.00"), Claim.Duration.ToString, Claim.PayScaleDsc, Claim.PayScalePoint.ToString, Claim.FinancialCode}))
        Next

        Using oWriter As New IO.StreamWriter(txtOutputFile.Text, False, System.Text.Encoding.UTF8)
            oWriter.Write(sb.ToString)
        End Using

        setStatusText("Export Complete")
        CoreFunctions.ShowMessage(String.Format("Export Complete - {0} pay claims exported", listClaims.Count), "Export Pay Claims")
        Return True

    End Function

End Class
