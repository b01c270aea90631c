' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class EventDelegateExtraViewModel

    Public Property EventDelegate_EventDelegateLK As LKEventDelegateViewModel
        Get
            Return m_EventDelegate_EventDelegateLK
        End Get
        Set(value As LKEventDelegateViewModel)
            ' Setting Nothing clears the cached entry and leaves EventDelegate as it is.
            m_EventDelegate_EventDelegateLK = value
            If m_EventDelegate_EventDelegateLK IsNot Nothing AndAlso EventDelegate <> m_EventDelegate_EventDelegateLK.ID Then
                EventDelegate = m_EventDelegate_EventDelegateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property EventExtra_EventExtraLK As LKEventExtraViewModel
        Get
            Return m_EventExtra_EventExtraLK
        End Get
        Set(value As LKEventExtraViewModel)
            ' Setting Nothing clears the cached entry and leaves EventExtra as it is.
            m_EventExtra_EventExtraLK = value
            If m_EventExtra_EventExtraLK IsNot Nothing AndAlso EventExtra <> m_EventExtra_EventExtraLK.ID Then
                EventExtra = m_EventExtra_EventExtraLK.ID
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
