' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class HireViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_Booker_BookerLK As LKBookerViewModel

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
        Get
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
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID Then
                DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel

    Private m_ProgressedFrom_HireLK As LKHireViewModel

    Private m_PupilID_PupilLK As LKPupilViewModel
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilID as it is.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing AndAlso (PupilID Is Nothing OrElse PupilID <> m_PupilID_PupilLK.ID) Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_Remission_RemissionLK As LKRemissionViewModel

    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel

    Private m_ResourceType_ResourceTypeLK As LKResourceTypeViewModel

    Private m_Term2InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Public Property Term2InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            Return m_Term2InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting Nothing clears the cached entry and leaves Term2InvoiceLineID as it is.
            m_Term2InvoiceLineID_DLInvoiceLineLK = value
            If m_Term2InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso (Term2InvoiceLineID Is Nothing OrElse Term2InvoiceLineID <> m_Term2InvoiceLineID_DLInvoiceLineLK.ID) Then
                Term2InvoiceLineID = m_Term2InvoiceLineID_DLInvoiceLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    Private m_Term4InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    Private m_Term6InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

End Class
