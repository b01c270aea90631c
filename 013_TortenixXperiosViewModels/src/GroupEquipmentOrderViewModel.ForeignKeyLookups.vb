' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class GroupEquipmentOrderViewModel

    Public Property GroupEquipment_GroupEquipmentLK As LKGroupEquipmentViewModel
        Get
            If GroupEquipmentLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals GroupEquipment; otherwise the list is searched again.
            If m_GroupEquipment_GroupEquipmentLK Is Nothing OrElse m_GroupEquipment_GroupEquipmentLK.ID <> GroupEquipment Then
                For Each lookupItem As LKGroupEquipmentViewModel In GroupEquipmentLK
                    If lookupItem.ID = GroupEquipment Then
                        m_GroupEquipment_GroupEquipmentLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_GroupEquipment_GroupEquipmentLK
        End Get
        Set(value As LKGroupEquipmentViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupEquipment as it is.
            m_GroupEquipment_GroupEquipmentLK = value
            If m_GroupEquipment_GroupEquipmentLK IsNot Nothing AndAlso GroupEquipment <> m_GroupEquipment_GroupEquipmentLK.ID Then
                GroupEquipment = m_GroupEquipment_GroupEquipmentLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
        Get
            Return m_GroupMemberID_GroupMemberLK
        End Get
        Set(value As LKGroupMemberViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupMemberID as it is.
            m_GroupMemberID_GroupMemberLK = value
            If m_GroupMemberID_GroupMemberLK IsNot Nothing AndAlso GroupMemberID <> m_GroupMemberID_GroupMemberLK.ID Then
                GroupMemberID = m_GroupMemberID_GroupMemberLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Setting Nothing clears the cached entry and leaves InvoiceTransID as it is.
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (InvoiceTransID Is Nothing OrElse InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) Then
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                Modified = True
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
                Modified = True
            End If
        End Set
    End Property

End Class
