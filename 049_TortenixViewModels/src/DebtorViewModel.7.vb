' Extends the debtor record card's setup and tab handling: initialisation loads the financial
' summary for the contact's ID, and the ledger tab loads the debtor's invoices on its first visit.
' Both methods are Async Sub, so callers carry on before loading finishes.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.ObjectExtensions
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel


#Region " Overrides "

    Public Overrides Async Sub InitialiseViewModel()

        MyBase.InitialiseViewModel()

        'FinancialSummary
        Me.FinanceManager = New FinanceManager(Me, Me.ParentContainerViewModel)
        Me.Debtor_SelectFinancialSummaryViewModelCollection = New Debtor_SelectFinancialSummaryViewModelCollection()
        Await Me.Debtor_SelectFinancialSummaryViewModelCollection.SelectLookupFinancialSummaryAsync(Me.ContactViewModel.ID)
        ' Raised after the await, so the bound balance refreshes only once summary data has
        ' loaded.
        Me.RaisePropertyChanged("DebtorBalance_Formatted")

    End Sub


    Public Overrides Async Sub TabIndexChanged(NewTabIndex As Integer)

        MyBase.TabIndexChanged(NewTabIndex)

        Me.SelectedTabIndex = NewTabIndex
        ' Indexes matching no case fall through and load nothing.
        Dim MyTabIndex As DebtorViewModel.TabIndexEnum = CType(Me.SelectedTabIndex, DebtorViewModel.TabIndexEnum)

        Select Case MyTabIndex

            Case DebtorViewModel.TabIndexEnum.TabLedger

                If Me.DLInvoiceViewModelCollection Is Nothing Then
                    ' The collection is assigned before the await, so reselecting the ledger
                    ' mid-load starts no second load; later visits never reload.
                    Me.DLInvoiceViewModelCollection = New DLInvoiceViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me, True)
                    Await Me.DLInvoiceViewModelCollection.GetLookupInvoicesByDebtor(Me.Debtor)
                End If

        End Select

    End Sub

#End Region


End Class
