' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class PurchaseViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If Not AcademicYear.HasValue Then Return Nothing
            If AcademicYearLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYear; otherwise the list is searched again.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                For Each lookupItem As LKAcademicYearViewModel In AcademicYearLK
                    If lookupItem.ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYear as it is.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso (AcademicYear Is Nothing OrElse AcademicYear <> m_AcademicYear_AcademicYearLK.ID) Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate; otherwise the list is searched again.
            If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate as it is.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (ActivityRate Is Nothing OrElse ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not AdditionalInformationForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AdditionalInformationForm; otherwise the list is searched again.
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = AdditionalInformationForm Then
                        m_AdditionalInformationForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AdditionalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves AdditionalInformationForm as it is.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm Is Nothing OrElse AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Setting Nothing clears the cached entry and leaves Debtor as it is.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso (Debtor Is Nothing OrElse Debtor <> m_Debtor_DebtorLK.ID) Then
                Debtor = m_Debtor_DebtorLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            If ResourceGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceGroup; otherwise the list is searched again.
            If m_ResourceGroup_ResourceGroupLK Is Nothing OrElse m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then
                For Each lookupItem As LKResourceGroupViewModel In ResourceGroupLK
                    If lookupItem.ID = ResourceGroup Then
                        m_ResourceGroup_ResourceGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceGroup_ResourceGroupLK
        End Get
        Set(value As LKResourceGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceGroup as it is.
            m_ResourceGroup_ResourceGroupLK = value
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID Then
                ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ResourceType_ResourceTypeLK As LKResourceTypeViewModel
        Get
            If Not ResourceType.HasValue Then Return Nothing
            If ResourceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceType; otherwise the list is searched again.
            If m_ResourceType_ResourceTypeLK Is Nothing OrElse m_ResourceType_ResourceTypeLK.ID <> ResourceType Then
                For Each lookupItem As LKResourceTypeViewModel In ResourceTypeLK
                    If lookupItem.ID = ResourceType Then
                        m_ResourceType_ResourceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceType_ResourceTypeLK
        End Get
        Set(value As LKResourceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceType as it is.
            m_ResourceType_ResourceTypeLK = value
            If m_ResourceType_ResourceTypeLK IsNot Nothing AndAlso (ResourceType Is Nothing OrElse ResourceType <> m_ResourceType_ResourceTypeLK.ID) Then
                ResourceType = m_ResourceType_ResourceTypeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ServiceType; otherwise the list is searched again.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = ServiceType Then
                        m_ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ServiceType as it is.
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting Nothing clears the cached entry and leaves Term1InvoiceLineID as it is.
            m_Term1InvoiceLineID_DLInvoiceLineLK = value
            If m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso (Term1InvoiceLineID Is Nothing OrElse Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID) Then
                Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

    Public Property Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            Return m_Term3InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting Nothing clears the cached entry and leaves Term3InvoiceLineID as it is.
            m_Term3InvoiceLineID_DLInvoiceLineLK = value
            If m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso (Term3InvoiceLineID Is Nothing OrElse Term3InvoiceLineID <> m_Term3InvoiceLineID_DLInvoiceLineLK.ID) Then
                Term3InvoiceLineID = m_Term3InvoiceLineID_DLInvoiceLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Term4InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            Return m_Term4InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting Nothing clears the cached entry and leaves Term4InvoiceLineID as it is.
            m_Term4InvoiceLineID_DLInvoiceLineLK = value
            If m_Term4InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso (Term4InvoiceLineID Is Nothing OrElse Term4InvoiceLineID <> m_Term4InvoiceLineID_DLInvoiceLineLK.ID) Then
                Term4InvoiceLineID = m_Term4InvoiceLineID_DLInvoiceLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            Return m_Term5InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting Nothing clears the cached entry and leaves Term5InvoiceLineID as it is.
            m_Term5InvoiceLineID_DLInvoiceLineLK = value
            If m_Term5InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso (Term5InvoiceLineID Is Nothing OrElse Term5InvoiceLineID <> m_Term5InvoiceLineID_DLInvoiceLineLK.ID) Then
                Term5InvoiceLineID = m_Term5InvoiceLineID_DLInvoiceLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Term6InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            Return m_Term6InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting Nothing clears the cached entry and leaves Term6InvoiceLineID as it is.
            m_Term6InvoiceLineID_DLInvoiceLineLK = value
            If m_Term6InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso (Term6InvoiceLineID Is Nothing OrElse Term6InvoiceLineID <> m_Term6InvoiceLineID_DLInvoiceLineLK.ID) Then
                Term6InvoiceLineID = m_Term6InvoiceLineID_DLInvoiceLineLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If VATCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VATCode; otherwise the list is searched again.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                    If lookupItem.ID = VATCode Then
                        m_VATCode_VATCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves VATCode as it is.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
