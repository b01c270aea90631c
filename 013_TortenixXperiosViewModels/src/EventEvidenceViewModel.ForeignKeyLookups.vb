' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class EventEvidenceViewModel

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

End Class
