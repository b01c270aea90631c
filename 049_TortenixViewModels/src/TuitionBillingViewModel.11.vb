' Loads the lookup view models for this billing record's debtor and package, and its invoice
' detail collection, each fetched asynchronously through a proxy or collection. Each Ensure method
' reuses the cached lookup while its ID still matches the current key. Otherwise it fetches the
' item, wraps the reply in a lookup view model and raises change notifications. On a failed reply
' it shows an error and returns before LookupPopulated. The Load wrappers only await their Ensure
' method.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Models.ViewMode
Imports Zendevio.Models.SecurityEngine
Imports Zendevio.Models.ReportEngine.ReportParameters
Imports Zendevio.Models.Accounting
Imports Zendevio.Models.ModelContext

Partial Public Class TuitionBillingViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Member Properties"

#Region "LookupProperties"
#Region "Debtor"
    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' Refetches only when nothing is cached or the cached ID no longer matches, for example
        ' after Debtor changes from 5 to 7.
        If Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor Then
            Dim oProxy As New DebtorProxy
            Dim oServerReply = Await oProxy.DebtorLookupItemAsync(Me.Debtor, False)
            If Not oServerReply.Success Then
                DisplayErrorMessage("Lookup Debtor", oServerReply.ErrorContext, Nothing)
                Return
            End If
            Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = oServerReply.Model}
            RaisePropertyChanged("Debtor_DebtorLK")
            RaisePropertyChanged("Debtor_DisplayName")
        End If
        ' Runs after a fresh fetch and on a cache hit, but not after a failed reply.
        LookupPopulated("Debtor_DebtorLK")
    End Function

    Public Async Function LoadDebtorAsync() As Task
        Await EnsureDebtor_DebtorLKLoaded()
    End Function
#End Region
#Region "Package"
    Public Async Function EnsurePackage_PackageLKLoaded() As Task
        If Me.m_Package_PackageLK Is Nothing OrElse Me.m_Package_PackageLK.ID <> Me.Package Then
            Dim oProxy As New PackageProxy
            ' Reads Package.Value, so Package must hold a value whenever a fetch is needed.
            Dim oServerReply = Await oProxy.PackageLookupItemAsync(Me.Package.Value, False)
            If Not oServerReply.Success Then
                DisplayErrorMessage("Lookup Package", oServerReply.ErrorContext, Nothing)
                Return
            End If
            Me.m_Package_PackageLK = New LKPackageViewModel With {.LKPackageModel = oServerReply.Model}
            RaisePropertyChanged("Package_PackageLK")
            RaisePropertyChanged("Package_DisplayName")
        End If
        LookupPopulated("Package_PackageLK")
    End Function

    Public Async Function LoadPackageAsync() As Task
        Await EnsurePackage_PackageLKLoaded()
    End Function
#End Region
#End Region

#Region "Detail Collections"

    Public Async Function LoadDLInvoiceAsync() As Task(Of ServerReplyContext)
        ' Without a TransID nothing loads and the method falls through to the default reply.
        If Me.TransID.HasValue Then
            ' The new collection replaces any earlier one before the fetch, so it stays assigned
            ' even if the fetch fails, and no notification is raised in that case.
            Me.DLInvoiceViewModelCollection = New DLInvoiceViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me, True)
            Dim ServerReply = Await Me.DLInvoiceViewModelCollection.GetLookupItem(Me.TransID.Value, False)
            If Not ServerReply.Success Then
                DisplayErrorMessage("Load Main Invoice", ServerReply.ErrorContext, Nothing)
                Return ServerReply.ToServerReplyContext
            End If
            RaisePropertyChanged("DLInvoiceViewModelCollection")
            RaisePropertyChanged("InvoiceDetailVisible")
        End If

        ' The same empty reply is returned for success and for a missing TransID.
        Return New ServerReplyContext
    End Function
#End Region

#End Region

End Class
