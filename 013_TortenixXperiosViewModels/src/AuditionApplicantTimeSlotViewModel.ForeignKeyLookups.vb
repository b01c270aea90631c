' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class AuditionApplicantTimeSlotViewModel

    Public Property AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
        Get
            Return m_AuditionTimeSlot_AuditionTimeSlotLK
        End Get
        Set(value As LKAuditionTimeSlotViewModel)
            ' Setting Nothing clears the cached entry and leaves AuditionTimeSlot as it is.
            m_AuditionTimeSlot_AuditionTimeSlotLK = value
            If m_AuditionTimeSlot_AuditionTimeSlotLK IsNot Nothing AndAlso AuditionTimeSlot <> m_AuditionTimeSlot_AuditionTimeSlotLK.ID Then
                AuditionTimeSlot = m_AuditionTimeSlot_AuditionTimeSlotLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
