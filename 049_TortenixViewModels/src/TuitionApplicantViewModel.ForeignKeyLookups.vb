Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class TuitionApplicantViewModel

    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        Dim ID As Guid = PupilID
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> ID Then
            Dim reply As ServerLKModelReplyContext(Of LKPupilModel) = Await New PupilProxy().PupilLookupItemAsync(ID, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup Pupil", reply.ErrorContext, Nothing)
            Else
                m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = reply.Model}
                RaisePropertyChanged("PupilID_PupilLK")
                LookupPopulated("PupilID_PupilLK")
            End If
        End If
    End Function

    Public Async Function EnsureBooker_BookerLKLoaded() As Task
        Dim ID As Guid? = Booker
        If ID Is Nothing Then Exit Function
        If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> ID.Value Then
            Dim reply As ServerLKModelReplyContext(Of LKBookerModel) = Await New BookerProxy().BookerLookupItemAsync(ID.Value, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup Booker", reply.ErrorContext, Nothing)
            Else
                m_Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = reply.Model}
                RaisePropertyChanged("Booker_BookerLK")
                LookupPopulated("Booker_BookerLK")
            End If
        End If
    End Function

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        Dim ID As Guid? = Debtor
        If ID Is Nothing Then Exit Function
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> ID.Value Then
            Dim reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await New DebtorProxy().DebtorLookupItemAsync(ID.Value, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
            Else
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
                RaisePropertyChanged("Debtor_DebtorLK")
                RaisePropertyChanged("Debtor_DisplayName")
                LookupPopulated("Debtor_DebtorLK")
            End If
        End If
    End Function

    Public Async Function LoadInvoiceTransID_DLInvoiceLK() As Task
        Dim ID As Guid? = InvoiceTransID
        If ID Is Nothing Then Exit Function
        Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await New DLInvoiceProxy().DLInvoiceLookupItemAsync(ID.Value, False)
        If reply.Success = False Then
            DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
        Else
            m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model}
            RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
            RaisePropertyChanged("InvoiceTransID_DisplayName")
            LookupPopulated("InvoiceTransID_DLInvoiceLK")
        End If
    End Function

End Class
