' Extends an invoice view model with figures taken from its ledger rows and with reactions to
' edits. Payments and InvoiceTransValue read the loaded related transactions when
' AssociatedTransactionsLoaded is set, and otherwise fall back to the stored PaidValue and
' TransValue. PropertyModified resets the term and the current line's service type when the
' invoice type or academic year changes, then calls the base and refreshes the summary values.
' RefreshToolBar also refreshes the toolbar of the parent view model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models.Shared.DataLayer

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


    Public ReadOnly Property Payments As Decimal
        Get
            If AssociatedTransactionsLoaded Then
                Dim S_Payments As Decimal = 0
                ' Rows whose model is marked deleted are skipped, but rows with no model at all
                ' are still counted.
                For Each VM In ContactLedgerViewModelCollection.VmList.Where(Function(x) x.ItemModelBase Is Nothing OrElse x.ItemModelBase.IsDeleted = False)
                    If VM.InvoiceTransID = TransID Then
                        ' Type 520 adds to the total, 125 and 810 always subtract, and 560 and 120
                        ' subtract only when Status is "A". For example, a 520 row of 100 and a
                        ' 120 row of 30 with status "A" give 70. Other types are ignored.
                        Select Case VM.TransType
                            Case 520
                                S_Payments += VM.TransValue
                            Case 560
                                If VM.Status <> "A" Then Continue For
                                S_Payments -= VM.TransValue
                            Case 120
                                If VM.Status <> "A" Then Continue For
                                S_Payments -= VM.TransValue
                            Case 125
                                S_Payments -= VM.TransValue
                            Case 810
                                S_Payments -= VM.TransValue
                        End Select
                    End If
                Next
                Return S_Payments
            Else
                ' Without loaded rows, the stored paid value is used as it stands.
                Return Me.PaidValue
            End If
        End Get
    End Property

    Private m_ShowRejected As Boolean

    Public ReadOnly Property InvoiceTransValue As Decimal
        Get
            If AssociatedTransactionsLoaded = False Then Return TransValue
            ' The invoice's own row (its TransID, type 110); rows allocated to it through
            ' InvoiceTransID are Payments.
            Return RelatedTransactions.Where(Function(x) x.TransType = 110 AndAlso x.TransID = TransID).Sum(Function(x) x.TransValue)
        End Get
    End Property






    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "InvoiceType"
                RaisePropertyChanged("AcademicYearTerm_Visible")
                ' For invoice type 2 the term is reset to the first available term, so a term
                ' from the previous type or year is not kept. With no term available it is
                ' left as it is.
                If InvoiceType = 2 Then
                    Dim Terms = AvailableAcademicYearTermLK
                    If Terms.Count > 0 Then AcademicYearTerm = Terms.FirstOrDefault.ID
                End If
                If DLInvoiceLineViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Dim currentline As DLInvoiceLineViewModel = DLInvoiceLineViewModelCollection.CurrentListViewModel
                    ' The service type list depends on the invoice type, so it is refreshed first,
                    ' and the line's choice is then reset to its first entry.
                    currentline.RaisePropertyChanged("AvailableServiceTypeLK")
                    currentline.ServiceType = currentline.AvailableServiceTypeLK.FirstOrDefault.ID
                End If
            Case "AcademicYear"
                ' The term list depends on the academic year, so bindings are told to refresh it
                ' before a term is picked from it.
                Me.RaisePropertyChanged("AvailableAcademicYearTermLK")
                If InvoiceType = 2 Then
                    Dim Terms = AvailableAcademicYearTermLK
                    If Terms.Count > 0 Then AcademicYearTerm = Terms.FirstOrDefault.ID
                End If
        End Select
        ' The base call runs after the changes above. The summary totals are then recomputed after
        ' every property change, whatever its name.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        RefreshInvoiceSummaryValues()
    End Sub

    Public Overrides Sub RefreshToolBar(Optional ForceRefresh As Boolean = False)
        MyBase.RefreshToolBar(ForceRefresh)
        ' The refresh is passed up with the same ForceRefresh flag, but only when the collection
        ' has an owning view model.
        If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing Then Me.ParentCollection.ParentUpdateableViewModel.RefreshToolBar(ForceRefresh)
    End Sub
End Class
