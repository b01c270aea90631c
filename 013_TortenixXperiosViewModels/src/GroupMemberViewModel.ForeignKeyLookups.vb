' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class GroupMemberViewModel

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel

    Private m_Booker_BookerLK As LKBookerViewModel

    Private m_Debtor_DebtorLK As LKDebtorViewModel

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
        Get
            If Not DiscountCodeID.HasValue Then Return Nothing
            If DiscountCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals DiscountCodeID; otherwise the list is searched again.
            If m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse m_DiscountCodeID_DiscountCodeLK.ID <> DiscountCodeID Then
                For Each lookupItem As LKDiscountCodeViewModel In DiscountCodeLK
                    If lookupItem.ID = DiscountCodeID Then
                        m_DiscountCodeID_DiscountCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_DiscountCodeID_DiscountCodeLK
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves DiscountCodeID as it is.
            m_DiscountCodeID_DiscountCodeLK = value
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso (DiscountCodeID Is Nothing OrElse DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID) Then
                DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Private m_Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    Private m_Term4InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    Private m_Term6InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

End Class
