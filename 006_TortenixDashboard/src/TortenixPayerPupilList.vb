' Shows the pupils linked to one debtor in a grid, and opens a pupil contact form for any row that
' is double-clicked.
Imports Tortenix.CoreV4
Public Class TortenixPayerPupilList
    Private m_DebtorID As Guid
    Public Sub Display(ByVal DebtorID As Guid)
        m_DebtorID = DebtorID
        Dim pupils As List(Of Tortenix.DataObject.dtoPupilLookup)
        ' The Pupil object is disposed once the list is fetched.
        Using p As New Pupil(Tortenix.CoreV4.Common.ConnectionKey)
            pupils = p.GetPupilList(DebtorID)
        End Using
        bsPupils.DataSource = pupils
        dgPupils.DataSource = bsPupils.DataSource
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub dgPupils_DoubleClick(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupils.DoubleClickRow
        Dim frm As New frmCRMContact(Tortenix.CoreV4.ContactCategoryEnum.Pupil)
        ' The row's ID cell value is passed to the contact form.
        frm.Display(e.Row.Cells("ID").Value)
    End Sub
End Class
