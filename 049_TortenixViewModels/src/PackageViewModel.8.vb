' Loads, on demand, the lookup view models for three of the package's keys: debtor, pupil and
' invoice transaction. Each Ensure method calls the matching proxy only when its cached field is
' empty or holds an ID different from the current key. On success it replaces the field, raises
' change notifications for the lookup and its display name, then calls LookupPopulated. On failure
' it shows an error and leaves the field as it was.
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class PackageViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Debtor"

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' If Debtor changes from 5 to 7, the cached ID 5 no longer matches and a new lookup runs;
        ' with an unchanged key no server call is made.
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
            Dim proxy = New DebtorProxy()
            Dim serverReply = Await proxy.DebtorLookupItemAsync(Debtor, False)
            If Not serverReply.Success Then
                ' The old cached model is kept here, so it may still hold a previous key's data.
                DisplayErrorMessage("Lookup Debtor", serverReply.ErrorContext, Nothing)
            Else
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = serverReply.Model}
                ' Notifications follow the assignment so bindings read the new model.
                RaisePropertyChanged("Debtor_DebtorLK")
                RaisePropertyChanged("Debtor_DisplayName")
                LookupPopulated("Debtor_DebtorLK")
            End If
        End If
    End Function

    Public Async Function UpdateDebtor_DebtorLK() As Task
        Await EnsureDebtor_DebtorLKLoaded()
    End Function

#End Region

#Region "PupilID"

    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' Same cache rule as the debtor lookup, keyed on PupilID.
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
            Dim proxy = New PupilProxy()
            Dim serverReply = Await proxy.PupilLookupItemAsync(PupilID, False)
            If Not serverReply.Success Then
                DisplayErrorMessage("Lookup Pupil", serverReply.ErrorContext, Nothing)
            Else
                m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = serverReply.Model}
                RaisePropertyChanged("PupilID_PupilLK")
                RaisePropertyChanged("PupilID_DisplayName")
                LookupPopulated("PupilID_PupilLK")
            End If
        End If
    End Function

    Public Async Function UpdatePupilID_PupilLK() As Task
        Await EnsurePupilID_PupilLKLoaded()
    End Function

#End Region

#Region "InvoiceTransID"

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        ' The lookup is skipped while InvoiceTransID has no value, since .Value below would throw.
        If InvoiceTransID.HasValue AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
            Dim proxy = New DLInvoiceProxy()
            ' The guard above ensures InvoiceTransID has a value here.
            Dim serverReply = Await proxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)
            If Not serverReply.Success Then
                DisplayErrorMessage("Lookup DLInvoice", serverReply.ErrorContext, Nothing)
            Else
                m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = serverReply.Model}
                RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
                RaisePropertyChanged("InvoiceTransID_DisplayName")
                LookupPopulated("InvoiceTransID_DLInvoiceLK")
            End If
        End If
    End Function

    ''' <summary>
    ''' Repeated calls with an unchanged key reuse the cached lookup.
    ''' </summary>
    Public Async Function UpdateInvoiceTransID_DLInvoiceLK() As Task
        Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
    End Function

#End Region
End Class
