' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class EventExtraViewModel

    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            If LedgerCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LedgerCode; otherwise the list is searched again.
            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
                For Each lookupItem As LKLedgerCodeViewModel In LedgerCodeLK
                    If lookupItem.ID = LedgerCode Then
                        m_LedgerCode_LedgerCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LedgerCode_LedgerCodeLK
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves LedgerCode as it is.
            m_LedgerCode_LedgerCodeLK = value
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                LedgerCode = m_LedgerCode_LedgerCodeLK.ID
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
            If Not VATCode.HasValue Then Return Nothing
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
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (VATCode Is Nothing OrElse VATCode <> m_VATCode_VATCodeLK.ID) Then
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
