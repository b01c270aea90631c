Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models.Shared.DataLayer

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel



    Private m_ShowRejected As Boolean

    Public ReadOnly Property InvoiceTransValue As Decimal
        Get
            ' Before related transactions load, the stored TransValue is shown instead.
            If AssociatedTransactionsLoaded = False Then Return TransValue
            ' Only rows carrying this invoice's own TransID are summed, less any type 110
            ' rows; rows merely allocated to it through InvoiceTransID are not included.
            Return RelatedTransactions.Where(Function(x) x.TransType <> 110 AndAlso x.TransID = TransID).Sum(Function(x) x.TransValue)
        End Get
    End Property






    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "InvoiceType"
                RaisePropertyChanged("AcademicYearTerm_Visible")
                ' For invoice type 2 the term is reset to the first available term, so a term
                ' from the previous type or year is not kept. This expects at least one term
                ' to be available.
                If InvoiceType = 2 Then
                    AcademicYearTerm = AvailableAcademicYearTermLK.FirstOrDefault.ID
                End If
                ' The service types a line may use depend on the invoice type, so the current
                ' line's list is refreshed and its service type reset to the first entry,
                ' which must exist.
                If DLInvoiceLineViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Dim currentline As DLInvoiceLineViewModel = DLInvoiceLineViewModelCollection.CurrentListViewModel
                    currentline.RaisePropertyChanged("AvailableServiceTypeLK")
                    currentline.ServiceType = currentline.AvailableServiceTypeLK.FirstOrDefault.ID
                End If
            Case "AcademicYear"
                ' The term lookup depends on the academic year, so it is raised before the
                ' term is reset from it.
                Me.RaisePropertyChanged("AvailableAcademicYearTermLK")
                If InvoiceType = 2 Then
                    AcademicYearTerm = AvailableAcademicYearTermLK.FirstOrDefault.ID
                End If
        End Select
        ' Base handling runs after the dependent fields are reset, then the summary values are
        ' recalculated so totals reflect the change.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        RefreshInvoiceSummaryValues()
    End Sub

    Public Overrides Sub RefreshToolBar(Optional ForceRefresh As Boolean = False)
        MyBase.RefreshToolBar(ForceRefresh)
        ' The parent view model's toolbar is refreshed with the same ForceRefresh, when there
        ' is one.
        If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing Then Me.ParentCollection.ParentUpdateableViewModel.RefreshToolBar(ForceRefresh)
    End Sub
End Class
