' Lets the user choose which of a debtor's unsummoned, not fully paid invoices a summons covers,
' and enter optional judgement and satisfied details. The caller must call Display with the debtor
' before the form loads, because the Load handler reads that stored debtor to fill the grid. When
' the form is confirmed, UpdateOK gathers the ticked rows and passes everything to listeners
' through the SummonRaised event. The form itself stores nothing.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Extensions
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Public Class frmSummonsAdded
#Region "Properties"
    ''' <summary>
    ''' Set by Display and read when the grid loads, so it must be assigned before Load runs.
    ''' </summary>
    Private m_Debtor As Guid
    Private m_InvoiceNumber As Integer
#End Region
#Region "Events"
    ''' <summary>
    ''' Carries the TransID of each ticked invoice row, together with the entered judgement,
    ''' satisfied, reference and notes values.
    ''' </summary>
    Public Event SummonRaised(listSummonsInvoiceID As List(Of Guid), JudgementDate As DateTime?, JudgementCost As Decimal, SatisfiedDate As DateTime?, Reference As String, Notes As String)

#End Region

#Region "Function"
    ''' <summary>
    ''' Records the functionkey for storing help files
    ''' </summary>
    ''' <remarks>
    ''' Expects the Help File to be named [key].htm
    ''' </remarks>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SummonsAdded"
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()

        LoadInvoices(m_Debtor)

    End Sub

#End Region

#Region "Public Interfaces"
    Public Sub Display(Debtor As Guid)
        m_Debtor = Debtor
    End Sub
#End Region

#Region "Constructors"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

    Public Overrides Function UpdateOK() As Boolean
        'build list of summons invoices
        Dim listSummons As New List(Of Guid)
        ' Only rows whose Summons cell is True contribute, so an empty grid raises the event with
        ' an empty list.
        For Each rowId As UltraWinGrid.UltraGridRow In dgInvoice.Rows
            If rowId.Cells("Summons").Value = True Then
                listSummons.Add(rowId.Cells("TransID").Value)
            End If
        Next

        'Raise Event
        RaiseEvent SummonRaised(listSummons, dtpJudgeDate.Value, CDec(nupJudgementCost.Value), dtpSatisfiedDate.Value, txtRef.Text, txtNotes.Text)
        Return True
    End Function

    Private Sub LoadInvoices(Debtor As Guid)
        Using factory As New DLInvoice(Tortenix.CoreV4.Common.ConnectionKey)
            Dim l As List(Of tblDLInvoice)
            ' Invoices already linked to a summons, meaning SummonsID has a value, are removed
            ' before the outstanding check.
            l = factory.GetDLInvoicesByDebtor(m_Debtor). _
                            Where(Function(_tblDLInvoice) _
                            Not _tblDLInvoice.SummonsID.HasValue). _
                            Select(Function(_tblDLInvoice) _
                            _tblDLInvoice).ToList

            'Load Invoice only if there is outstanding values
            Dim bln As Boolean
            Dim ls As New List(Of tblDLInvoice)

            For Each i As tblDLInvoice In l
                bln = False
                For Each ln As tblDLInvoiceLine In i.tblDLInvoiceLines
                    If ln.PaidValue <> ln.LineValue Then
                        bln = True
                    End If
                Next
                If bln Then
                    ls.Add(i)
                End If
            Next

            TblDLInvoiceBindingSource.DataSource = ls

            dgInvoice.DataSource = TblDLInvoiceBindingSource.DataSource
        End Using

        'DL 330 Check the summons invoice by default
        For Each row As UltraGridRow In dgInvoice.Rows
            ' Runs after binding, so every loaded row starts ticked and the user unticks the
            ' invoices to leave out.
            row.Cells("Summons").Value = True
        Next

    End Sub

    Private Sub chkJudgementDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkJudgementDate.CheckedChanged
        If chkJudgementDate.Checked Then
            dtpJudgeDate.Visible = True
            lblJudgeCost.Visible = True
            nupJudgementCost.Visible = True
        Else
            ' Unticking hides and clears both judgement inputs, so UpdateOK does not pass a
            ' previously entered date or cost.
            dtpJudgeDate.Visible = False
            dtpJudgeDate.Value = Nothing
            lblJudgeCost.Visible = False
            nupJudgementCost.Visible = False
            nupJudgementCost.Value = Nothing
        End If
    End Sub
    Private Sub chkSatisfiedDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkSatisfiedDate.CheckedChanged
        If chkSatisfiedDate.Checked Then
            dtpSatisfiedDate.Visible = True
        Else
            ' Hiding the picker also clears its value, for the same reason as the judgement
            ' inputs.
            dtpSatisfiedDate.Visible = False
            dtpSatisfiedDate.Value = Nothing
        End If
    End Sub

End Class
