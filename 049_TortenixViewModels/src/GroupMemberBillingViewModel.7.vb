' Fetches server lookup records for the billing row's debtor and package, and loads its main
' invoice collection. Each Ensure method calls its proxy only when the cached lookup view model is
' missing or its ID differs from the current key. It then raises change notifications for the
' lookup and its display name and calls LookupPopulated. A failed reply shows an error and leaves
' the cached lookup unchanged.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

Partial Public Class GroupMemberBillingViewModel
    Inherits ListModifyItemBaseViewModel

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' Comparing IDs makes a changed Debtor force a refetch: with cached ID 5 and Debtor now 7,
        ' the lookup reloads.
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
            Dim proxy = New DebtorProxy()
            Dim reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await proxy.DebtorLookupItemAsync(Debtor, False)
            If Not reply.Success Then
                DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
                Return
            End If
            m_Debtor_DebtorLK = New LKDebtorViewModel With {
                .LKDebtorModel = reply.Model
            }
            RaisePropertyChanged(NameOf(Debtor_DebtorLK))
            RaisePropertyChanged(NameOf(Debtor_DisplayName))
            LookupPopulated(NameOf(Debtor_DebtorLK))
        End If
    End Function

    Public Async Function EnsurePackage_PackageLKLoaded() As Task
        ' With no Package value nothing is fetched, and any earlier cached package lookup stays in
        ' place.
        If Package.HasValue AndAlso (m_Package_PackageLK Is Nothing OrElse (m_Package_PackageLK.ID <> Package)) Then
            Dim proxy = New PackageProxy()
            Dim reply As ServerLKModelReplyContext(Of LKPackageModel) = Await proxy.PackageLookupItemAsync(Package.Value, False)
            If Not reply.Success Then
                DisplayErrorMessage("Lookup Package", reply.ErrorContext, Nothing)
                Return
            End If
            m_Package_PackageLK = New LKPackageViewModel With {
                .LKPackageModel = reply.Model
            }
            RaisePropertyChanged(NameOf(Package_PackageLK))
            RaisePropertyChanged(NameOf(Package_DisplayName))
            LookupPopulated(NameOf(Package_PackageLK))
        End If
    End Function

    Public Async Function LoadDLInvoiceAsync() As Task(Of ServerReplyContext)
        If TransID.HasValue Then
            ' A new collection replaces the previous one before the fetch, and the notifications
            ' below are raised only after a successful load.
            DLInvoiceViewModelCollection = New DLInvoiceViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
            Dim reply As ServerReplyContext = Await DLInvoiceViewModelCollection.GetLookupItem(TransID.Value, False)
            If Not reply.Success Then
                DisplayErrorMessage("Load Main Invoice", reply.ErrorContext, Nothing)
                Return reply.ToServerReplyContext()
            End If
            RaisePropertyChanged(NameOf(DLInvoiceViewModelCollection))
            RaisePropertyChanged(NameOf(InvoiceDetailVisible))
        End If
        ' Reached both when TransID is empty and after a successful load.
        Return New ServerReplyContext()
    End Function

End Class
