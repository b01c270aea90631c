' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class EventDelegateViewModel

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

    Private m_Booker_BookerLK As LKBookerViewModel
    Public Property Booker_BookerLK As LKBookerViewModel
        Get
            Return m_Booker_BookerLK
        End Get
        Set(value As LKBookerViewModel)
            ' Setting Nothing clears the cached entry and leaves Booker as it is.
            m_Booker_BookerLK = value
            If m_Booker_BookerLK IsNot Nothing AndAlso (Booker Is Nothing OrElse Booker <> m_Booker_BookerLK.ID) Then
                Booker = m_Booker_BookerLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_DepositInvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

    Private m_EventID_EventLK As LKEventViewModel

    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

End Class
