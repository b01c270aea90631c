' Lists one pupil's payers in a grid and opens a payer form when a row is double-clicked. Display
' must run first: it loads the pupil's debtor list and binds it to the grid, whose Debtor and
' Classification cells the double-click handler reads.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models

Public Class TortenixPupilPayerList

    ''' <summary>
    ''' Set only by Display, from the pupil passed in.
    ''' </summary>
    Private m_PupilID As Guid

    Sub New()

        InitializeComponent()
        Me.Dock = DockStyle.Fill

    End Sub

    Public Sub Display(PupilID As System.Guid)

        m_PupilID = PupilID

        Dim dtoDebtorList As List(Of DataObject.dtoPupilPayer)
        Using dbPayers As New Debtor(Tortenix.CoreV4.Common.ConnectionKey)
            dtoDebtorList = dbPayers.GetDebtorList(m_PupilID)
        End Using

        Me.bsPupilPayer.DataSource = dtoDebtorList
        Me.dgPayers.DataSource = Me.bsPupilPayer.DataSource

    End Sub

    Private Sub dgPayers_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles dgPayers.DoubleClickRow
        Dim tblDebtor As New tblContact
        Using dbContact As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
            ' The row's Debtor cell value keys both this contact lookup and the form's Display
            ' call below.
            tblDebtor = dbContact.GetContact(e.Row.Cells("Debtor").Value)
        End Using

        '1   Parent / Guardian
        '2   Staff / Employee
        '3   External Organisation
        Dim frmPay As frmPupilPayer
        If e.Row.Cells("Classification").Value = 3 Then
            frmPay = New frmPupilPayer(tblDebtor.Individual)
        Else
            frmPay = New frmPupilPayer(tblDebtor.Individual)
        End If
        frmPay.Display(e.Row.Cells("Debtor").Value)
    End Sub
End Class
