Imports Tortenix.CoreV4
''' <summary>
''' Writes the export file of a direct debit journal processed before again, as
''' frmProcessDirectDebit writes it when the journal is posted.
''' </summary>
Public Class frmReProduceDirectDebitExport

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExportDirectDebit"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Using db As New Journal(Common.ConnectionKey)
            cbxJournal.DataSource = db.DirectDebitJournalLookup()
        End Using
        cbxJournal.ValueMember = "ID"
        cbxJournal.DisplayMember = "TransNo"
    End Sub

    Private Sub frmReProduceDirectDebitExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Journal : {0}", cbxJournal.Text))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If cbxJournal.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a direct debit journal", "Export Direct Debits")
            Return False
        End If

        Dim DDJournal As DataObject.Models.tblJournal
        Using db As New Journal(Common.ConnectionKey)
            DDJournal = db.GetJournal(CType(cbxJournal.Value, Guid))
        End Using

        Try
            Dim Dtable As DataTable
            Using objDebtor As New Debtor(Common.ConnectionKey)
                Dtable = objDebtor.ExportDirectDebitFile(DDJournal, DDJournal.TransDate, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
            End Using

            Me.dgDD.DataSource = Dtable
            CoreFunctions.ShowMessage(String.Format("Export Complete - {0} records exported", Dtable.Rows.Count()), "Export To Excel")
            setStatusText("Export Complete")

        Catch ex As Exception
            setStatusText("")
            CoreFunctions.ShowMessage("The export failed with the following issue - " + ex.Message, "Export To Excel")
            Return False
        End Try

        Return True
    End Function

End Class
